' Shows and saves the billing settings held in two separate stores. One is the general settings
' object read and written through ConfiguracoesGeraisService; the other is the access record with
' id 1 from API.V1.AcessoAoServico. PopulateForm must run first, because it creates both services,
' loads both objects and fills the combo boxes that the handlers later read. Payment modes are
' fetched once from the documents web service into _ListaModosPag, which feeds two combos and the
' ordering grid. Each row of that grid carries its ModosPagamento in Tag, and the save handler
' reads those Tags back into the order list and the hidden list. Each save button copies only its
' own group of controls into the shared Acesso object and then saves that whole object.
Imports System.Drawing
Imports System.Text
Imports Faturacao.API.V1
Imports Faturacao.DBASE.Services
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao
Imports Faturacao.Services
Imports Gizmox.WebGUI.Common.Resources
Imports Gizmox.WebGUI.Forms

Public Class configuracoesGerais
    Inherits MilaLia.Core.Web.UserControlBase

    ''' <summary>
    ''' Created in PopulateForm from CnnIdent(); both loads and saves of the general settings go
    ''' through it.
    ''' </summary>
    Private confServ As ConfiguracoesGeraisService
    ''' <summary>
    ''' Loaded once in PopulateForm and then replaced by whatever SaveConfiguracoesGerais returns.
    ''' Its ModosPagOcultar list is also rewritten between saves by the grid click handler and read
    ''' by MudaPosicaoModoPag.
    ''' </summary>
    Private confs As ExternalServices.Domain.ConfiguracoesGerais
    Private _multas As UCMultas
    ''' <summary>
    ''' Loads the access record and saves it back. Every Save writes the Acesso object as it stands
    ''' at that moment.
    ''' </summary>
    Private APIAcesso As API.V1.AcessoAoServico
    ''' <summary>
    ''' Shared by every handler in this control; each handler edits some of its fields in place
    ''' before calling APIAcesso.Save.
    ''' </summary>
    Private Acesso As AcessoServico
    ''' <summary>
    ''' Nothing means the list has not been loaded yet. CarregaModosPagamento turns a Nothing result
    ''' into an empty list, so the loops over it never meet Nothing.
    ''' </summary>
    Private _ListaModosPag As List(Of ModosPagamento) = Nothing
    ''' <summary>
    ''' Picks which school year's discount mode is read in PopulateForm and written on save; it is
    ''' also passed on to the discount dialog.
    ''' </summary>
    Private _anoLetivo As Integer
    Private _dictAlunos As Dictionary(Of Integer, DadosAluno)
    Private _listaAnosLetivos As List(Of Integer)
    ''' <summary>
    ''' Fetched on the first PreencheComboSerie call and reused afterwards, filtered each time by
    ''' the selected document type.
    ''' </summary>
    Private _lstSeries As List(Of SeriesDocs)


    ''' <summary>
    ''' The order matters. Acesso and confs must exist before any combo is filled.
    ''' PreencheComboModoPagamento loads _ListaModosPag before PreencheOrdemModosPag loops over it,
    ''' and Populate selects saved values only after the combos have data sources.
    ''' </summary>
    Public Sub PopulateForm(ByVal anoLetivo As Integer, ByVal dcIdAlunoDadosAnoLetivo As Dictionary(Of Integer, DadosAluno), ByVal listaAnosLetivos As List(Of Integer))
        _listaAnosLetivos = listaAnosLetivos
        _anoLetivo = anoLetivo
        _dictAlunos = dcIdAlunoDadosAnoLetivo
        Dim strCnn As String = CnnIdent()
        APIAcesso = New API.V1.AcessoAoServico(GetCnnStrIdent)
        ' Access record 1 is the only one this control ever edits and saves.
        Acesso = APIAcesso.Get(1)
        confServ = New ConfiguracoesGeraisService(strCnn)
        confs = confServ.GetConfiguracoesGerais

        ' Must come before PreencheOrdemModosPag, which uses _ListaModosPag without loading it
        ' itself.
        PreencheComboTipoDocDefault()
        PreencheComboModoPagamento()
        PreencheOrdemModosPag()
        Populate()

        ' The penalties control lives inside GroupBox2 and is saved only through _multas.Save in
        ' the general save handler.
        _multas = New UCMultas()
        _multas.Dock = DockStyle.Fill
        _multas.Show()
        GroupBox2.Controls.Add(_multas)

        ' Runs after the combo has been bound; a Nothing value keeps the blank selection set while
        ' it was filled.
        If Not Acesso.TipoDocPorDefeito Is Nothing _
                                   Then cmbTipoDocDef.SelectedValue = Acesso.TipoDocPorDefeito

        pnlIBANdedicado.Visible = SessionHelper.TipoUtilizadorInovar OrElse ApplicationHelper.IsNIFEvretix(SessionHelper.NIFEscola)
        ' The text box gets the positive-integer validator that also accepts an empty value,
        ' matching the save handler's check for empty text.
        txtIBANDedicado.Validator = Utils.PositiveIntegerComVazios
        txtIBANDedicado.Text = Acesso.IBANdedicado
        chkUtilizarIBANdedicado.Checked = Acesso.UtilizaIBANdedicado

        'SIGE
        txtSigeUrl.Text = Acesso.SIGE3Url
        PreencheComboAgrupamentoSIGE()
        ' CInt matches the Integer ID column the combo was bound with in
        ' PreencheComboAgrupamentoSIGE.
        cmbAgrupamentoSige.SelectedValue = CInt(Acesso.AgrupamentoRefeicoesSIGE)
        pnlSIGE.Visible = SessionHelper.TipoUtilizadorInovar
        chkMostrarNumProcDocumentos.Checked = Acesso.MostraNumProcDocs
        chkUsarNumProcessoCodCliente.Checked = Acesso.UsarProcessoCodCliente
        pnlUsarNumProcessoCodCliente.Visible = SessionHelper.TipoUtilizadorInovar

        pnlConfigAdiantamentos.Visible = SessionHelper.TipoUtilizadorInovar
        chkGerarCobranca.Checked = Acesso.GeraCobrancaDD
        grpMBWay.Visible = SessionHelper.TipoUtilizadorInovar
        txtMBWayKey.Text = Acesso.MBwayKey
        chkMBwayServicoAtivo.Checked = Acesso.MBWayAtivo

        chkUsarAdiantamentos.Checked = Acesso.UsaDocsAdiantamentos
        chkNaoIncluirObsRespNoDoc.Checked = Acesso.NaoIncluirObsRespNoDoc
        chkImprimirAnoTurma.Checked = Acesso.MostrarAnoTurmaDocs
        chkExigirContaBancaria.Checked = Acesso.ExigirContaBancariaNoDoc
        ' The checkbox shows only when both conditions hold. The save handler writes
        ' ExigirContaBancariaNoDoc only while the box is visible, so a hidden box never overwrites
        ' the stored value.
        chkExigirContaBancaria.Visible = SessionHelper.TipoUtilizadorInovar AndAlso ApplicationHelper.TemAcessoContasCaixa(SessionHelper.NIFEscola)


        btBaixo.Image = MyResources.GetIcon(MyResourcesIcons.Down)
        btCima.Image = MyResources.GetIcon(MyResourcesIcons.Up)
        ' Equivalent to TipoUtilizadorInovar OrElse IsNIFRalvoVan OrElse UsaInovarSIGE.
        btConfContasBancos.Visible = Not (Not SessionHelper.TipoUtilizadorInovar AndAlso Not ApplicationHelper.IsNIFRalvoVan(SessionHelper.NIFEscola)) OrElse FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola)
        btListaIBAN.Visible = SessionHelper.TipoUtilizadorInovar AndAlso FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola)
        grpTipoDesconto.Visible = SessionHelper.TipoUtilizadorInovar OrElse ApplicationHelper.TemAcessoNovaConfiguracaoDesconto(SessionHelper.NIFEscola)


        Dim tipoDesc = Acesso.GetTipoDescAplicAnoLetivo(anoLetivo)

        ' PorPlano and PorPlanoUnico both tick the plan radio button; any other value leaves it
        ' unchecked.
        rdDescontoPlano.Checked = (tipoDesc = TipoDescontoAplicacao.PorPlano OrElse tipoDesc = TipoDescontoAplicacao.PorPlanoUnico)

        chkImprimirAnoTurma.Visible = SessionHelper.TipoUtilizadorInovar
        PreencheComboBoxProduto()
        ' Must run before PreencheComboSerie, which filters series by the document type selected
        ' here.
        PreencheComboTipoDocParaTipoPreInsc()
        PreencheComboSerie()
        PreencheComboModoPagamentoPreinsc()
        ' Only ever made visible here, never hidden, so its designer state applies to every other
        ' user.
        If SessionHelper.TipoUtilizadorInovar OrElse ApplicationHelper.IsNIFRalvoVan(SessionHelper.NIFEscola) Then pnlConfRefenenciasMB.Visible = True
        chkUsaRefeMB_PreInsc.Checked = Acesso.UsaReferenciasPreInsc
        txtUrlAlunos.Text = Acesso.EndPoint_Alunos
        cmbProdPreInscricao.SelectedValue = Acesso.IdProdPreInsc
        If Not Acesso.ModoPagPreInsc Is Nothing Then cmbModoPagPreInsc.SelectedValue = Acesso.ModoPagPreInsc


        dgChkOcultar.Visible = False
        ' The hide column stays visible only when neither UsaInovarSIGE nor UsaInovar_SAGE applies
        ' to the school.
        If Not FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola) AndAlso Not FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola) Then dgChkOcultar.Visible = True


    End Sub

    ''' <summary>
    ''' Saves in three stages: the general settings, then the penalties control, then the access
    ''' record. Any Exit Sub in the MBWAY check comes after the first two stages have been saved. It
    ''' skips every Acesso change below, including the SIGE URL already copied into the object.
    ''' </summary>
    Private Sub btGravarConfGerais_Click(sender As Object, e As EventArgs) Handles btGravarConfGerais.Click
        confs.PermitirAnularFASoNoMes = rbSim.Checked
        confs.ModoPagPorDefeito = CmbModoPag.SelectedValue
        confs.OrdModoPag = GetOrdemModosPagamento()
        confs.ModosPagOcultar = GetModosPagamentoOcultar()

        ' Text that is not numeric, or is empty, clears the value: "2" stores 2, while "" stores
        ' Nothing.
        If IsNumeric(txtArredDec.Text) Then confs.DecArred = CInt(txtArredDec.Text) Else confs.DecArred = Nothing
        ' Keeps working on the object the service returned, so later edits and Populate use the
        ' saved state.
        confs = confServ.SaveConfiguracoesGerais(confs)

        _multas.Save()

        'SIGE
        Acesso.SIGE3Url = txtSigeUrl.Text
        ' The old grouping is kept so the warning below is built only when the user actually
        ' changed it.
        Dim agrupamentoSIGE = Acesso.AgrupamentoRefeicoesSIGE

        ' With no selection, the stored grouping stays as it was.
        If Not cmbAgrupamentoSige.SelectedItem Is Nothing Then Acesso.AgrupamentoRefeicoesSIGE = cmbAgrupamentoSige.SelectedValue
        Acesso.MostraNumProcDocs = chkMostrarNumProcDocumentos.Checked
        Acesso.UsarProcessoCodCliente = chkUsarNumProcessoCodCliente.Checked
        Acesso.GeraCobrancaDD = chkGerarCobranca.Checked

        ' While the service is ticked, a key is required. If the remote service has no "MBWAY"
        ' payment mode it is created; if that fails, the box is unticked and nothing more is
        ' saved.
        If chkMBwayServicoAtivo.Checked Then
            If txtMBWayKey.Text = "" Then MyMsg.W("Indique a senha necessária para o uso de MB Way") : Exit Sub
            If Not ExisteModoPagamentoMBway() Then
                Dim criadoComSucesso = GravaModoPagamentoMBway()
                If Not criadoComSucesso Then
                    chkMBwayServicoAtivo.Checked = False : Exit Sub
                End If
            End If
        End If
        Acesso.MBWayAtivo = chkMBwayServicoAtivo.Checked
        Acesso.MBwayKey = txtMBWayKey.Text

        Acesso.NaoIncluirObsRespNoDoc = chkNaoIncluirObsRespNoDoc.Checked
        Acesso.MostrarAnoTurmaDocs = chkImprimirAnoTurma.Checked

        If chkExigirContaBancaria.Visible Then Acesso.ExigirContaBancariaNoDoc = chkExigirContaBancaria.Checked
        ' Only two values are ever written for _anoLetivo: PorTabela when the table option is
        ' checked, otherwise PorPlanoUnico.
        If rdDescontoTabela.Checked Then Acesso.SetDescAplicAnoLetivo(_anoLetivo, TipoDescontoAplicacao.PorTabela) Else Acesso.SetDescAplicAnoLetivo(_anoLetivo, TipoDescontoAplicacao.PorPlanoUnico)
        Acesso.TipoDocPorDefeito = cmbTipoDocDef.SelectedValue
        APIAcesso.Save(Acesso)

        ' Refreshes the general settings controls from the object returned by the save.
        Populate()
        Dim msg As String = "Gravado com sucesso"


        ' When the grouping changed and ConfProdutoCicloService returns no configurations for the
        ' new one, a warning is appended to the success text; both cases are shown with MyMsg.W.
        If agrupamentoSIGE <> Acesso.AgrupamentoRefeicoesSIGE Then
            Dim confProdutoCicloServ As New ConfProdutoCicloService()
            Dim lstConfiguracoes = confProdutoCicloServ.GetAll(Acesso.AgrupamentoRefeicoesSIGE)
            If lstConfiguracoes.Count = 0 Then msg &= ". Atenção: não existem configurações de produtos por ciclo e " &
                                                        AgrupamentosRefeicoesSIGE.GetDescricao(Acesso.AgrupamentoRefeicoesSIGE) &
                                                        ", é necessário criá-las antes de sincronizar as refeições do SIGE."
        End If

        MyMsg.W(msg)
    End Sub

    ''' <summary>
    ''' Builds an ID/Descricao table from the grouping dictionary, converting each key with CInt so
    ''' the combo's values are Integers.
    ''' </summary>
    Private Sub PreencheComboAgrupamentoSIGE()
        Dim dt As New DataTable()
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()

        Dim dc = AgrupamentosRefeicoesSIGE.GetDcAgrupamentos

        For Each agrupamento In dc.Keys
            dt.Rows.Add(CInt(agrupamento), dc(agrupamento))
        Next

        dt.AcceptChanges()

        cmbAgrupamentoSige.DataSource = dt
        cmbAgrupamentoSige.DisplayMember = "Descricao"
        cmbAgrupamentoSige.ValueMember = "ID"
    End Sub


    ''' <summary>
    ''' Copies confs into the general settings controls. A ModoPagPorDefeito of Nothing clears the
    ''' combo instead of setting SelectedValue.
    ''' </summary>
    Private Sub Populate()
        rbSim.Checked = confs.PermitirAnularFASoNoMes
        If confs.ModoPagPorDefeito Is Nothing _
                                Then CmbModoPag.SelectedItem = Nothing _
                          Else CmbModoPag.SelectedValue = confs.ModoPagPorDefeito

        If Not confs.DecArred.HasValue Then txtArredDec.Text = "" Else txtArredDec.Text = confs.DecArred.ToString
    End Sub

    ''' <summary>
    ''' The IBAN is required only while the dedicated IBAN box is ticked; with the box unticked,
    ''' whatever text is present is saved as it is.
    ''' </summary>
    Private Sub btGravarIBANdedicado_Click(sender As Object, e As EventArgs) Handles btGravarIBANdedicado.Click
        If chkUtilizarIBANdedicado.Checked AndAlso txtIBANDedicado.Text = "" Then MyMsg.W("Indique o IBAN.") : Exit Sub

        Acesso.IBANdedicado = txtIBANDedicado.Text
        Acesso.UtilizaIBANdedicado = chkUtilizarIBANdedicado.Checked
        APIAcesso.Save(Acesso)
        MyMsg.W("Dados gravados.")
    End Sub


    ''' <summary>
    ''' A non-empty msgerro after the call is shown as a warning, and loading still goes on with an
    ''' empty list whenever the result is Nothing.
    ''' </summary>
    Private Sub CarregaModosPagamento()
        Dim msgerro As String = ""


        Dim SvcFacDoc2 = New Documentos.WsFaturacaoDocumentosV2(Acesso)
        _ListaModosPag = SvcFacDoc2.GetModosPagamento(msgerro, True)
        If Not String.IsNullOrEmpty(msgerro) Then MyMsg.W("Não foi possivel obter os modos de pagamento. Causa: " & msgerro)
        If _ListaModosPag Is Nothing Then _ListaModosPag = New List(Of ModosPagamento)
    End Sub

#Region "Acesso"

    ''' <summary>
    ''' Adds a blank first row so that "no default" can be chosen. Only document types of the Escola
    ''' module are listed, with Tipo as the value and "Tipo - Descr" as the text.
    ''' </summary>
    Private Sub PreencheComboTipoDocDefault()
        Dim dt As New DataTable()
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()

        dt.Rows.Add("", "")

        Dim LstTipoDoc = Acesso.TipoDocs.FindAll(Function(x) x.Modulo = ModuloFaturacao.Escola)

        For Each TipoDoc In LstTipoDoc
            dt.Rows.Add(TipoDoc.Tipo, TipoDoc.Tipo & " - " & TipoDoc.Descr)
        Next

        dt.AcceptChanges()

        cmbTipoDocDef.DataSource = dt
        cmbTipoDocDef.DisplayMember = "Descricao"
        cmbTipoDocDef.ValueMember = "ID"
        cmbTipoDocDef.SelectedItem = Nothing
    End Sub

#End Region

    ''' <summary>
    ''' Loads the payment modes if needed. Each row's value is CodMov and its text is "CodMov -
    ''' Desc", so CodMov "NU" with Desc "Numerario" shows as "NU - Numerario".
    ''' </summary>
    Private Sub PreencheComboModoPagamento()
        Dim msgerro As String = ""

        If _ListaModosPag Is Nothing Then CarregaModosPagamento()

        Dim dt As New DataTable()
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()

        For Each modoPag In _ListaModosPag
            dt.Rows.Add(modoPag.CodMov, modoPag.CodMov & " - " & modoPag.Desc)
        Next

        dt.AcceptChanges()

        CmbModoPag.DataSource = dt
        CmbModoPag.DisplayMember = "Descricao"
        CmbModoPag.ValueMember = "ID"
        CmbModoPag.SelectedItem = Nothing
    End Sub
    ''' <summary>
    ''' Same rows as PreencheComboModoPagamento, built into a table of its own for
    ''' cmbModoPagPreInsc.
    ''' </summary>
    Private Sub PreencheComboModoPagamentoPreinsc()
        Dim msgerro As String = ""

        If _ListaModosPag Is Nothing Then CarregaModosPagamento()

        Dim dt As New DataTable()
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()

        For Each modoPag In _ListaModosPag
            dt.Rows.Add(modoPag.CodMov, modoPag.CodMov & " - " & modoPag.Desc)
        Next

        dt.AcceptChanges()

        cmbModoPagPreInsc.DataSource = dt
        cmbModoPagPreInsc.DisplayMember = "Descricao"
        cmbModoPagPreInsc.ValueMember = "ID"
        cmbModoPagPreInsc.SelectedItem = Nothing
    End Sub


    ''' <summary>
    ''' Rows follow the order of _ListaModosPag as the service returned it. A row's checkbox is
    ''' ticked when its CodMov is in confs.ModosPagOcultar, and its Tag keeps the ModosPagamento
    ''' that the getters read back.
    ''' </summary>
    Private Sub PreencheOrdemModosPag()
        DGOrdemModoPag.Rows.Clear()
        Dim _hdModosPagOcultar = New HashSet(Of String)(confs.ModosPagOcultar)
        For Each modoPag In _ListaModosPag
            Dim selecionadao = _hdModosPagOcultar.Contains(modoPag.CodMov)
            Dim i = DGOrdemModoPag.Rows.Add(modoPag.Desc, selecionadao)
            DGOrdemModoPag.Rows(i).Tag = modoPag
        Next
    End Sub

    ''' <summary>
    ''' Reads CodMov from each row Tag in the current grid order. After the second row is moved up,
    ''' its code comes first in the list.
    ''' </summary>
    Private Function GetOrdemModosPagamento() As List(Of String)
        Dim lst As New List(Of String)
        For Each modoPag As DataGridViewRow In DGOrdemModoPag.Rows
            Dim item = TryCast(modoPag.Tag, ModosPagamento)
            lst.Add(item.CodMov)
        Next
        Return lst
    End Function

    ''' <summary>
    ''' Collects the CodMov of every row whose hide checkbox is ticked; a cell value of Nothing
    ''' converts to False.
    ''' </summary>
    Private Function GetModosPagamentoOcultar() As List(Of String)
        Dim Lst As New List(Of String)

        For Each modoPag As DataGridViewRow In DGOrdemModoPag.Rows
            Dim ocultar As Boolean = modoPag.Cells(dgChkOcultar.Index).Value
            If ocultar Then
                Dim item = TryCast(modoPag.Tag, ModosPagamento)
                Lst.Add(item.CodMov)
            End If
        Next

        Return Lst
    End Function

    ''' <summary>
    ''' Moves a mode by swapping the text, tick and Tag of the current row with its neighbour,
    ''' rather than moving the rows themselves. Direcao -1 moves up and 1 moves down. Row 0 with -1
    ''' gives index -1 and returns; the last row with 1 goes past Count - 1 and returns.
    ''' </summary>
    Private Sub MudaPosicaoModoPag(ByVal Direcao As Integer)
        If DGOrdemModoPag.CurrentRow Is Nothing Then Exit Sub

        Dim rowAlterar = DGOrdemModoPag.CurrentRow
        Dim indexNovoRow As Integer = rowAlterar.Index + Direcao

        If indexNovoRow < 0 Then Exit Sub
        If indexNovoRow > DGOrdemModoPag.Rows.Count - 1 Then Exit Sub

        Dim modoPag = TryCast(rowAlterar.Tag, ModosPagamento)

        Dim rowNovo = DGOrdemModoPag.Rows(indexNovoRow)
        Dim modoPagNovo = TryCast(rowNovo.Tag, ModosPagamento)

        ' The hidden flags come from confs.ModosPagOcultar, not from the cells; the grid click
        ' handler keeps that list in step with the ticks.
        Dim ocultarAntigo As Boolean = False
        If confs.ModosPagOcultar.Contains(modoPag.CodMov) Then ocultarAntigo = True

        Dim ocultarNovo As Boolean = False
        If confs.ModosPagOcultar.Contains(modoPagNovo.CodMov) Then ocultarNovo = True

        rowNovo.Cells(dgtDescricao.Index).Value = modoPag.Desc
        rowAlterar.Cells(dgtDescricao.Index).Value = modoPagNovo.Desc
        rowNovo.Cells(dgChkOcultar.Index).Value = ocultarAntigo
        rowAlterar.Cells(dgChkOcultar.Index).Value = ocultarNovo
        rowNovo.Tag = modoPag
        rowAlterar.Tag = modoPagNovo

        ' Moving the current cell to the new row means repeated clicks keep moving the same mode.
        DGOrdemModoPag.CurrentCell = rowNovo.Cells(dgtDescricao.Index)
        rowNovo.Selected = True

        DGOrdemModoPag.Update()
    End Sub

    Private Sub btCima_Click(sender As Object, e As EventArgs) Handles btCima.Click
        MudaPosicaoModoPag(-1)
    End Sub

    Private Sub btBaixo_Click(sender As Object, e As EventArgs) Handles btBaixo.Click
        MudaPosicaoModoPag(1)
    End Sub

    ''' <summary>
    ''' Only fills the text box with the decimals reported by the V3 service; the value is saved
    ''' later by the general save button.
    ''' </summary>
    Private Sub DeterminaCasasDecimaisPrimavera()
        Dim servico As New Documentos.WsFaturacaoDocumentosV3(Acesso)
        Dim resp = servico.GetCasasDecimaisArredondamento()
        If Not resp.Success Then MyMsg.W("Não foi possivel obter o nº de casas decimais para o arredondamento. Causa: " & resp.Message) : Exit Sub
        Me.txtArredDec.Text = resp.Dados.ToString()
    End Sub


    Private Sub btObterArred_Click(sender As Object, e As EventArgs) Handles btObterArred.Click
        DeterminaCasasDecimaisPrimavera()
    End Sub

    ''' <summary>
    ''' When advance documents are enabled, a RecAd document type must be configured, and also a
    ''' FaAd type unless the school uses UsaInovarSIGE. Each remote type is looked up; a response
    ''' with Nothing in Dados means it is missing, and GravaTipoDoc creates it. Any failure stops
    ''' before UsaDocsAdiantamentos is saved.
    ''' </summary>
    Private Sub btGravarConfAdiantamento_Click(sender As Object, e As EventArgs) Handles btGravarConfAdiantamento.Click

        If chkUsarAdiantamentos.Checked Then
            Dim tipoDocRA As ConfigTipoDoc = Acesso.TipoDocs.FirstOrDefault(Function(x) x.TipoIdent = TipoDoc.RecAd)
            If tipoDocRA Is Nothing Then MyMsg.W("Não existe configurado um tipo de documento para recibo de adiantamento. Este tipo tem que ser criado manualmente através do menu documentos/séries, de acordo com a tipo de documento existente no Programa de faturação externo") : Exit Sub

            Dim incluiFAadiantamento As Boolean = True
            If FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola) Then incluiFAadiantamento = False

            Dim tipodocFA As ConfigTipoDoc = Acesso.TipoDocs.FirstOrDefault(Function(x) x.TipoIdent = TipoDoc.FaAd)

            If incluiFAadiantamento Then
                If tipodocFA Is Nothing Then MyMsg.W("Não existe configurado um tipo de documento para regularização de adiantamento. Este tipo tem que ser criado manualmente através do menu documentos/séries, de acordo com a tipo de documento existente no Programa de faturação externo") : Exit Sub
            End If

            Dim servico As New Documentos.WsFaturacaoDocumentosV3(Acesso)

            Dim sbmsg As New StringBuilder
            Dim resp = servico.GetTipoDocContaCorrente(tipoDocRA.CodTipoDoc)
            If Not resp.Success Then
                Dim msgError As String = ""
                ' A NotFound status adds a note that the feature is not yet available to the
                ' service's own message.
                If resp.StatusCode = Net.HttpStatusCode.NotFound Then msgError = ". Esta funcionalidade ainda não está disponivel."
                MyMsg.W(resp.Message & msgError) : Exit Sub
            Else
                If resp.Dados Is Nothing Then
                    ' Unlike the regularisation type created below, the receipt type is created
                    ' with OutrosDevedores False.
                    Dim ok = GravaTipoDoc(tipoDocRA.CodTipoDoc, "Recibo de Adiantamento", "C", True, False, "2")
                    If Not ok Then Exit Sub
                    sbmsg.AppendLine("Tipo de documento " & tipoDocRA.CodTipoDoc & " - Recibo de Adiantamento, criado com sucesso.")
                Else
                    sbmsg.AppendLine("Tipo de documento " & tipoDocRA.CodTipoDoc & " - Recibo de Adiantamento, existe e está pronto a usar.")
                End If
            End If

            If incluiFAadiantamento Then
                resp = servico.GetTipoDocContaCorrente(tipodocFA.CodTipoDoc)
                If Not resp.Success Then
                    Dim msgError As String = ""
                    If resp.StatusCode = Net.HttpStatusCode.NotFound Then msgError = ". Esta funcionalidade ainda não está disponivel."
                    MyMsg.W(resp.Message & msgError) : Exit Sub
                Else
                    If resp.Dados Is Nothing Then
                        Dim ok = GravaTipoDoc(tipodocFA.CodTipoDoc, "Regularização de Adiantamento", "D", True, True, "4")
                        If Not ok Then Exit Sub
                        sbmsg.AppendLine("Tipo de documento " & tipodocFA.CodTipoDoc & " - Regularização de Adiantamento, criado com sucesso.")
                    Else
                        sbmsg.AppendLine("Tipo de documento " & tipodocFA.CodTipoDoc & " - Regularização de Adiantamento, existe e está pronto a usar.")
                    End If
                End If
            End If

            ' One combined message reports whether each type was created or already existed.
            If sbmsg.Length > 0 Then MyMsg.W(sbmsg.ToString())

        End If

        ' Also reached with the box unticked, so turning advance documents off skips every remote
        ' check.
        Acesso.UsaDocsAdiantamentos = chkUsarAdiantamentos.Checked
        APIAcesso.Save(Acesso)
    End Sub

    ''' <summary>
    ''' Copies the arguments into a TipoDocNatureza and sends it. It returns False only after
    ''' warning the user, so callers just stop.
    ''' </summary>
    Private Function GravaTipoDoc(ByVal documento As String, ByVal descricao As String, ByVal natureza As String, ByVal clientes As Boolean, ByVal outros As Boolean, ByVal tipo As String) As Boolean

        Dim servico As New Documentos.WsFaturacaoDocumentosV3(Acesso)

        Dim tipoDocNat As New TipoDocNatureza
        tipoDocNat.Documento = documento
        tipoDocNat.Descricao = descricao
        tipoDocNat.Natureza = natureza
        tipoDocNat.TipoDocumento = tipo
        tipoDocNat.Clientes = clientes
        tipoDocNat.OutrosDevedores = outros

        Dim resp = servico.GravaTipoDocContaCorrente(tipoDocNat)
        If Not resp.Success Then
            Dim msgError As String = ""
            If resp.StatusCode = Net.HttpStatusCode.NotFound Then msgError = ". Esta funcionalidade ainda não está disponivel."
            MyMsg.W(resp.Message & msgError) : Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Asks the service for a fresh list instead of using _ListaModosPag, and looks for an exact
    ''' CodMov of "MBWAY".
    ''' </summary>
    Private Function ExisteModoPagamentoMBway() As Boolean
        Dim servico As New Documentos.WsFaturacaoDocumentosV2(Acesso)
        Dim strErro As String = ""
        Dim lista = servico.GetModosPagamento(strErro, True)
        Dim servicoPag = lista
        Dim modpag = servicoPag.Find(Function(x) x.CodMov = "MBWAY")
        Return modpag IsNot Nothing
    End Function
    ''' <summary>
    ''' Creates the "MBWAY" payment mode remotely. Both a failed response and an exception become a
    ''' warning and False, so the caller only deals with a Boolean.
    ''' </summary>
    Private Function GravaModoPagamentoMBway() As Boolean
        Dim ModosPag = New ModosPagamento("MBWAY", "MB Way", "")

        Dim servico As New Documentos.WsFaturacaoDocumentosV3(Acesso)
        Try
            Dim resp = servico.GravaModoPagamento(ModosPag)
            If Not resp.Success Then MyMsg.W(resp.Message) : Return False
            MyMsg.W("Pagamento por MB Way configurado com sucesso.")
            Return True
        Catch ex As Exception
            MyMsg.W("Mão foi possivel criar o modo de pagamento para MB Way. Detalhes do erro: " & ex.Message)
            Return False
        End Try

    End Function

    Private Sub btConfContasBancos_Click(sender As Object, e As EventArgs) Handles btConfContasBancos.Click
        Dim jtela As New JConfigurarMovBanc()
        jtela.PopulateForm()
        jtela.ShowDialog()
    End Sub

    Private Sub btListaIBAN_Click(sender As Object, e As EventArgs) Handles btListaIBAN.Click
        Dim jtela As New JConfigIBAN()
        jtela.PopulateForm()
        jtela.ShowDialog()
    End Sub

    ''' <summary>
    ''' The discount dialog receives the same year, students and year list given to PopulateForm.
    ''' </summary>
    Private Sub btConfigDescontos_Click(sender As Object, e As EventArgs) Handles btConfigDescontos.Click

        Dim jtela As New JConfigurarTaxasDesconto()
        jtela.PopulateForm(_anoLetivo, _dictAlunos, _listaAnosLetivos)
        jtela.ShowDialog()

    End Sub

    ''' <summary>
    ''' Saves the pre-enrolment fields straight from the combos, so an empty selection is stored as
    ''' the combo's SelectedValue.
    ''' </summary>
    Private Sub btGravarConfPreInsc_Click(sender As Object, e As EventArgs) Handles btGravarConfPreInsc.Click
        Acesso.UsaReferenciasPreInsc = chkUsaRefeMB_PreInsc.Checked
        Acesso.EndPoint_Alunos = txtUrlAlunos.Text
        Acesso.IdProdPreInsc = cmbProdPreInscricao.SelectedValue
        Acesso.TipoDocPreInsc = CmbTipoDocPreInsc.SelectedValue
        Acesso.SeriePreInsc = cmbSeriePreInsc.SelectedValue
        Acesso.ModoPagPreInsc = cmbModoPagPreInsc.SelectedValue
        APIAcesso.Save(Acesso)
    End Sub

    ''' <summary>
    ''' Lists the articles returned by Get(False), using the Integer Id as value, and then selects
    ''' the saved pre-enrolment product.
    ''' </summary>
    Private Sub PreencheComboBoxProduto()

        Dim _API = New API.V1.ArtigosServicos(GetCnnStrIdent())
        Dim lstArtigos As List(Of Artigos) = _API.Get(False)
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("Valor", GetType(String))


        For Each art In lstArtigos
            dt.Rows.Add(art.Id, art.Descricao)
        Next

        dt.AcceptChanges()

        cmbProdPreInscricao.DataSource = dt
        cmbProdPreInscricao.ValueMember = "ID"
        cmbProdPreInscricao.DisplayMember = "Valor"
        cmbProdPreInscricao.SelectedValue = Acesso.IdProdPreInsc
    End Sub

    Private Sub PreencheComboTipoDocParaTipoPreInsc()
        Dim dt As New DataTable()
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()

        'Apresentar somente os ativos do tipo proforma

        Dim LstTipoDoc = Acesso.TipoDocs.FindAll(Function(x) x.Modulo = ModuloFaturacao.Escola AndAlso x.Ativo AndAlso x.TipoIdent = TipoDoc.Prof)

        For Each TipoDoc In LstTipoDoc
            dt.Rows.Add(TipoDoc.CodTipoDoc, TipoDoc.Descr)
        Next

        dt.AcceptChanges()

        CmbTipoDocPreInsc.DataSource = dt
        CmbTipoDocPreInsc.DisplayMember = "Descricao"
        CmbTipoDocPreInsc.ValueMember = "ID"
        CmbTipoDocPreInsc.SelectedItem = Nothing

        If Not String.IsNullOrEmpty(Acesso.TipoDocPreInsc) Then
            If LstTipoDoc.Exists(Function(x) x.CodTipoDoc = Acesso.TipoDocPreInsc) Then CmbTipoDocPreInsc.SelectedValue = Acesso.TipoDocPreInsc
        End If
    End Sub


    ''' <summary>
    ''' Filters the cached series by the type currently selected in CmbTipoDocPreInsc. Each row's
    ''' value is Serie and its text is "Serie - DescricaoSerie".
    ''' </summary>
    Private Sub PreencheComboSerie()
        If _lstSeries Is Nothing Then _lstSeries = APIAcesso.GetListaSeries()
        Dim tipoDocSelecionado As String = CStr(CmbTipoDocPreInsc.SelectedValue)
        Dim lstSeriesFiltro = _lstSeries.FindAll(Function(x) x.TipoDoc = tipoDocSelecionado)

        Dim dt As New DataTable()
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()

        For Each s In lstSeriesFiltro
            dt.Rows.Add(s.Serie, s.Serie & " - " & s.DescricaoSerie)
        Next

        dt.AcceptChanges()

        cmbSeriePreInsc.DataSource = dt
        cmbSeriePreInsc.DisplayMember = "Descricao"
        cmbSeriePreInsc.ValueMember = "ID"
        cmbSeriePreInsc.SelectedItem = Nothing

        If Not String.IsNullOrEmpty(Acesso.SeriePreInsc) Then cmbSeriePreInsc.SelectedValue = Acesso.SeriePreInsc
    End Sub

    Private Sub CmbTipoDocPreInsc_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbTipoDocPreInsc.SelectedValueChanged
        ' Only a change made by the user refills the series; selections made in code during
        ' PopulateForm are ignored here, since PopulateForm calls PreencheComboSerie itself.
        If Not CmbTipoDocPreInsc.Focused Then Exit Sub
        PreencheComboSerie()
    End Sub

    Private Sub DGOrdemModoPag_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGOrdemModoPag.CellContentClick
        ' Negative indices come from header clicks, which are ignored.
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub

        ' Rebuilds the hidden list from the grid after a checkbox click, so MudaPosicaoModoPag
        ' swaps the current ticks.
        If e.ColumnIndex = dgChkOcultar.Index Then confs.ModosPagOcultar = GetModosPagamentoOcultar()
    End Sub

End Class
