' Records payments against a client's pending documents for one agenda. PopulateForm loads the
' access configuration, the service's client list and general settings, fills the client,
' document-type, series, account and payment-mode combos, then loads the selected client's pending
' documents into DGPendentes. Ticking rows updates the total and the amount handed over;
' txtValorEntregue drives the excess calculation. BtGravar_Click validates the choices and
' CriarRecibo turns the ticked rows into Documento objects in LstDoc before starting a
' progress-bar task. Executar creates the receipt through the web service, records its lines,
' cancels multibanco references and may add an advance receipt, collecting every outcome in
' ListaResultados. ConcluirTarefa then closes the form and raises GravouDados.
Imports Gizmox.WebGUI.Common.Resources
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.WebControls
Imports Gizmox.WebGUI.Common
Imports Gizmox.WebGUI.Forms
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.DBASE.Services.Modelos
Imports System.Collections.Generic
Imports System.Drawing
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports MilaLia.Core.Extensions.Collections
Imports Faturacao.Web.ApplicationHelper
Imports System.Linq
Imports Faturacao.ExternalServices
Imports Faturacao.Services
Imports Faturacao.DBASE.Models
Imports Faturacao.DBASE.Models.AgendasEventos
Imports Faturacao.DBASE.Models.Documentos
Imports Faturacao.ExternalServices.WebServiceFaturacao
Imports System.Configuration
Imports Faturacao.DBASE.Services.Documentos
Imports Faturacao.ExternalServices.Enumerados
Imports Faturacao.DBASE.Services.Artigos
Imports Faturacao.DBASE.Services
Imports Faturacao.DBASE.Services.Multibanco
Imports Faturacao.Logs
Imports MilaLia.Reporting
Imports Faturacao.DBASE.Services.Admin.Colaboradores
Imports Faturacao.DBASE.Models.Admin
Imports MilaLia.Core
Imports Faturacao.ExternalServices.WebServiceFaturacao.Clientes
Imports Faturacao.DBASE
Imports MilaLia.Core.Web
Imports MilaLia.Core.Extensions
Imports Faturacao.Web.Base
Imports Faturacao.DBASE.Models.Configuracao
Imports MilaLia.Core.WebGUI.Forms
Imports Faturacao.Web.Forms
Imports MilaLia.Core.Web.Attributes

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class JRecebimentos
    Inherits MilaLia.Core.Web.FormBase

#Region "Eventos"
#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit dispose, and only when the designer created
        ' a container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Access configuration passed to every web-service wrapper. PopulateForm sets it, and
    ''' PreencheComboSerie replaces it with a fresh copy of access record 1, so it must be set
    ''' before any combo or grid is filled.
    ''' </summary>
    Dim DadosAcesso As AcessoServico
    Dim Agenda As Faturacao.DBASE.Models.Agenda.Agenda
    ''' <summary>
    ''' Supplied by the caller. The NIF of each entry adds that client to the client combo when the
    ''' service knows it.
    ''' </summary>
    Dim DcResponsaveis As Dictionary(Of Integer, Responsavel)

    ''' <summary>
    ''' Pending documents shown in the grid. Nothing makes Preenche fetch them again, while
    ''' PreencheGrid always refetches. The row tags point at these same objects, so edits to
    ''' ValorAPagar stay here.
    ''' </summary>
    Dim LPendendes As List(Of DocumentosPendentes)
    ''' <summary>
    ''' Warnings stay off while PopulateForm fills the controls, so the initial load does not count
    ''' as an edit.
    ''' </summary>
    Dim dirtyWarning As New WarningOnDirty()
    ''' <summary>
    ''' Outcomes of one save, one entry per created or failed document. CriarRecibo resets it and
    ''' Fechar hands it to GravouDados.
    ''' </summary>
    Dim ListaResultados As New List(Of ResultadosFaturacao)

    Dim ApiAgenda As AgendaService
    Dim PopupResultados As JResultadosFaturacao = New JResultadosFaturacao()
    ''' <summary>
    ''' When False, Preenche clears the edit-image cell of each row and makes it read-only, so
    ''' ValorAPagar cannot be changed per document.
    ''' </summary>
    Public DeixaEditarValorPendente As Boolean = True
    ''' <summary>
    ''' Clients offered in CmbCliente, keyed by NIF. Every value is taken from DcClientesServico, so
    ''' a NIF unknown to the service never appears.
    ''' </summary>
    Dim DcNifs As New Dictionary(Of String, DadosCliente)
    ''' <summary>
    ''' All clients returned by the service, keyed by NIF. A repeated NIF keeps the last client
    ''' read.
    ''' </summary>
    Dim DcClientesServico As New Dictionary(Of String, DadosCliente)
    ''' <summary>
    ''' Snapshots of control values taken in CallProgressBarCriarRecibo and BtGravar_Click. Executar
    ''' reads these fields instead of the controls.
    ''' </summary>
    Dim _SerieDoc As String = ""
    Dim TipoDoc As String = ""
    Dim ListaModosPagamento As New List(Of ModosPagamento)
    Dim Angola As Boolean = False
    ''' <summary>
    ''' Payment codes that need a bank account for Angola and _IxbeTor. PopulateForm adds TRF for
    ''' some NIFs. For Angola FP and RG types, FiltraModosPag offers only these codes.
    ''' </summary>
    Dim ModoPagContaCaixa As New List(Of String)(New String() {"MB", "RPT"})
    ''' <summary>
    ''' Starts as today's date and is overwritten from DpDataDoc on save. Each Documento built in
    ''' CriarRecibo takes it as DataDoc.
    ''' </summary>
    Dim DataDocumentoEmitir As Date
    Dim ModoPag As String = ""
    Dim _ErroBarraProgresso As String = ""
    Dim LstDoc As New List(Of Documento)   'Lista de documentos servicos ou produtos
    ''' <summary>
    ''' Amount handed over above the selected total. CalculaValorEmExcesso recomputes it, and
    ''' Executar passes it to CriaDocumentoReciboAdiantamento.
    ''' </summary>
    Dim _ValorExcesso As Double = 0
    Dim _DataDoc As Date
    Dim _ConfGeral As ExternalServices.Domain.ConfiguracoesGerais
    Dim _ZenlevioCBranco As Boolean = False
    Dim _observacoes As String = ""
    ''' <summary>
    ''' True only when the school's NIF grants cash-account access. It gates the account combo, its
    ''' filling and the account checks on save.
    ''' </summary>
    Dim _temAcessoContasCaixa As Boolean = False
    ''' <summary>
    ''' Advance-receipt access after the per-NIF overrides in PopulateForm. It decides whether the
    ''' excess is validated and turned into an advance receipt.
    ''' </summary>
    Dim _usaAdiantamentos As Boolean = False

    Dim IDUtilizador As String
    Dim Utilizador As String

    Dim PBar As TaskBarEx.FrmProgressBar

    ''' <summary>
    ''' IDs of documents already in direct-debit collections. Nothing means not yet loaded;
    ''' CheckCarregamentoDocsInDD fills it once for the form's lifetime.
    ''' </summary>
    Dim _hDocsDebitoDireto As HashSet(Of String) = Nothing

    Public Sub New()
        InitializeComponent()
    End Sub


    ''' <summary>
    ''' Must run before the form is used, because the handlers read DadosAcesso, _ConfGeral and the
    ''' combos it fills. With no agenda it returns after setting the NIF flags, leaving DadosAcesso
    ''' unset and every combo empty.
    ''' </summary>
    Public Sub PopulateForm(Acesso As AcessoServico, Agenda As Faturacao.DBASE.Models.Agenda.Agenda,
                            DcResponsaveis As Dictionary(Of Integer, Responsavel))
        ' The uncollectible column starts hidden and is shown at the end only for the user types
        ' allowed to mark documents.
        CType(dgchkIncobravel, DataGridViewColumn).Visible = False
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)
        DataDocumentoEmitir = Now.Date
        If ApplicationHelper.IsNIFMocambique(SessionHelper.NIFEscola) Then
            btNovoPendente.Visible = False
        End If
        ' The Angola flag changes the default payment modes, the mode filter, the account rules
        ' and whether an excess creates an advance receipt.
        Angola = ApplicationHelper.IsNIFAngola(SessionHelper.NIFEscola)
        _IxbeTor = ApplicationHelper.IsNIF_FendaTo(SessionHelper.NIFEscola)
        If _IxbeTor OrElse ApplicationHelper.IsNIF_Zalrerio(SessionHelper.NIFEscola) Then
            ModoPagContaCaixa.Add("TRF")
        End If
        _temAcessoContasCaixa = ApplicationHelper.TemAcessoContasCaixa(SessionHelper.NIFEscola)
        Me.Agenda = Agenda
        If Agenda Is Nothing Then
            Return
        End If

        ' Access record 1 is read here and again in PreencheComboSerie and SeriesValidas.
        Dim apiAcessos = New Faturacao.API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent())

        Me.DcResponsaveis = DcResponsaveis
        DadosAcesso = apiAcessos.Get(1)

        Dim ws As New ExternalServices.WebServiceFaturacao.Clientes.WsFaturacaoClientes(DadosAcesso)
        Dim err As String = ""
        DcClientesServico = New Dictionary(Of String, DadosCliente)
        Dim Lclientes As List(Of DadosCliente) = ws.GetListaClientes(err)
        ' A service error is shown as a warning, but the loop still runs over whatever list came
        ' back.
        If Not String.IsNullOrEmpty(err) Then MyMsg.W(err)
        For Each cliente As DadosCliente In Lclientes
            DcClientesServico(cliente.Nif) = cliente
        Next

        Dim ServicoCfg = New Faturacao.Services.ConfiguracoesGeraisService(ApplicationHelper.GetCnnStrIdent())
        _ConfGeral = ServicoCfg.GetConfiguracoesGerais()

        ' The order matters. The document-type combo must be filled before the modes and series
        ' because both read its selected value, and the clients must be filled before txtNif and
        ' the grid read CmbCliente.
        AlteraNomesControlos()
        PreencheComboClientes()
        PreencheComboTipoDoc()
        CarregaModosPagamento()
        PreencheComboSerie()
        txtNif.Text = CmbCliente.SelectedValue
        ' Needs ListaModosPagamento, so it must follow CarregaModosPagamento.
        Dim ListaModos As List(Of ModosPagamento) = FiltraModosPag()
        ' The account combo is filled before the mode combo because PreencheComboModoPagamento
        ' ends in MudaVisibilidadeConta, which selects an account from the mode.
        PreencheComboContaBancaria()
        PreencheComboModoPagamento(ListaModos)
        PreencheGrid()
        DpDataDoc.Value = DataDocumentoEmitir
        ApiAgenda = New DBASE.Services.Agendas.AgendaService()
        ' From here on, user changes to the watched controls mark the form dirty.
        dirtyWarning.SetWarningsToEnableTo(True)

        txtValorEntregue.Validator = Utils.PositiveDecimal()

        ' Access alone is not enough. Inovar SIGE schools and RalvoVan always have advances turned
        ' off here.
        _usaAdiantamentos = ApplicationHelper.TemAcessoAdiantamentos(SessionHelper.NIFEscola, DadosAcesso)
        If Faturacao.Services.FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola) _
            OrElse ApplicationHelper.IsNIFRalvoVan(SessionHelper.NIFEscola) Then
            _usaAdiantamentos = False
        End If
        ' The handed-over amount and its excess note are shown for Angola or when advances are in
        ' use. In Angola no advance receipt is created, but the excess is still shown.
        PnlValorEntregue.Visible = Angola OrElse _usaAdiantamentos
        lbInfoValExcesso.Visible = Angola OrElse _usaAdiantamentos
        ' The note names the first RA document type configured, which is the type the excess
        ' becomes.
        If _usaAdiantamentos AndAlso Not Angola Then
            Dim tipoRAD As String = DadosAcesso.GetPrimeiroTipoDoc(ExternalServices.TipoDoc.RA)
            lbInfoValExcesso.Text = $"O valor em excesso irá criar um documento automático {tipoRAD}. Este valor terá que ser positivo"
        End If

        btAdicionarModo.Visible = SessionHelper.TipoUtilizadorInovar
        lblObs.Visible = False
        txtObs.Visible = False
        If SessionHelper.TipoUtilizadorInovar OrElse ApplicationHelper.IsNIF_EvvoRa(SessionHelper.NIFEscola) Then
            lblObs.Visible = True
            txtObs.Visible = True
        End If

        ' Marking documents uncollectible is allowed only for this NIF's administrator or for the
        ' session's special user type.
        If (ApplicationHelper.IsNIFLanriRex(SessionHelper.NIFEscola) AndAlso SessionHelper.TipoUtilizadorProgramaAdministrador) _
            OrElse SessionHelper.TipoUtilizadorInovar Then
            CType(dgchkIncobravel, DataGridViewColumn).Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Lazy single load of _hDocsDebitoDireto. Preenche and PreencheGrid call it before their loops
    ''' because both call Contains on the set.
    ''' </summary>
    Private Sub CheckCarregamentoDocsInDD()
        If _hDocsDebitoDireto IsNot Nothing Then
            Return
        End If

        Dim apiDD As New API.V2.RemessasBanco(ApplicationHelper.GetCnnStrIdent())
        _hDocsDebitoDireto = apiDD.GetIdsDocsExistentesNasCobrancas()
    End Sub

    ''' <summary>
    ''' Rows are ordered REC types first, then ADI (with advance access), then RAD, then DPP. ADI
    ''' and RAD are left out for the Dorbezo NIF. The first REC code is preselected; with no REC
    ''' type, the DataTable binding decides the selection.
    ''' </summary>
    Private Sub PreencheComboTipoDoc()
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()

        Dim LTiposDoc = DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = ExternalServices.TipoDoc.REC OrElse
                                                            x.TipoIdent = ExternalServices.TipoDoc.RAD)

        Dim LRecibos = LTiposDoc.FindAll(Function(x) x.TipoIdent = ExternalServices.TipoDoc.REC)
        Dim IDSelecionado As String = Nothing
        For Each Tp In LRecibos
            dt.Rows.Add(Tp.CodTipoDoc, Tp.Descr)
            If IDSelecionado Is Nothing Then
                IDSelecionado = Tp.CodTipoDoc
            End If
        Next

        ' This checks access directly, not _usaAdiantamentos, which is set only after the combos
        ' are filled. The Inovar SIGE and RalvoVan override does not apply to this list.
        If (Angola OrElse ApplicationHelper.TemAcessoAdiantamentos(SessionHelper.NIFEscola, DadosAcesso)) AndAlso
            Not ApplicationHelper.IsNIFDorbezo(SessionHelper.NIFEscola) Then
            ' ADI types are taken from the full type list, not from LTiposDoc, which holds only
            ' REC and RAD.
            For Each tpDoc In DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = ExternalServices.TipoDoc.ADI)
                dt.Rows.Add(tpDoc.CodTipoDoc, tpDoc.Descr)
            Next
        End If

        If Not ApplicationHelper.IsNIFDorbezo(SessionHelper.NIFEscola) Then
            For Each tpDoc In LTiposDoc.FindAll(Function(x) x.TipoIdent = ExternalServices.TipoDoc.RAD)
                dt.Rows.Add(tpDoc.CodTipoDoc, tpDoc.Descr)
            Next
        End If

        For Each tpDoc In DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = ExternalServices.TipoDoc.DPP)
            dt.Rows.Add(tpDoc.CodTipoDoc, tpDoc.Descr)
        Next

        cmbTipoDoc.DisplayMember = "Descricao"
        cmbTipoDoc.ValueMember = "ID"
        cmbTipoDoc.DataSource = dt
        If IDSelecionado IsNot Nothing Then
            cmbTipoDoc.SelectedValue = IDSelecionado
        End If
    End Sub

    ''' <summary>
    ''' The grid header and label use the entity wording returned for the school's NIF.
    ''' </summary>
    Private Sub AlteraNomesControlos()
        Dim txtEntidade As String = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
        dgtContribuinte.HeaderText = txtEntidade
        lblCli.Text = txtEntidade
    End Sub

    ''' <summary>
    ''' One combo row per NIF in DcNifs, in insertion order. An empty stored name falls back to the
    ''' service client with the same NIF.
    ''' </summary>
    Private Sub PreencheComboClientes()
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()
        CarregaClientes()
        For Each Nif In DcNifs.Keys
            Dim Cliente As String = DcNifs(Nif).Nome
            If Cliente = "" Then
                If DcClientesServico.ContainsKey(Nif) Then
                    Cliente = DcClientesServico(Nif).Nome
                End If
            End If
            dt.Rows.Add(Nif, Cliente)
        Next

        CmbCliente.DataSource = dt
        CmbCliente.DisplayMember = "Descricao"
        CmbCliente.ValueMember = "ID"
    End Sub

    ''' <summary>
    ''' Gathers clients from three sources in order: NIFs on the agenda's documents, the agenda's
    ''' student, then the responsaveis. A NIF is kept only when the service knows it, and a repeated
    ''' NIF is added once.
    ''' </summary>
    Private Sub CarregaClientes()
        DcNifs = New Dictionary(Of String, DadosCliente)

        Dim servDocsGeral As New DBASE.Services.Documentos.DocumentosGeralService()
        ' This NIF flag is passed through so the document lookup matches clients by process number
        ' where the school uses that as client code.
        Dim numProcessoXCodCliente = ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola)
        Dim dcNifNome = servDocsGeral.GetDcNIFNomesEmDocumentos(Agenda.ID, numProcessoXCodCliente)
        For Each nif In dcNifNome.Keys
            If Not DcClientesServico.ContainsKey(nif) Then
                Continue For
            End If
            Dim Cliente As DadosCliente = DcClientesServico(nif)
            If Not DcNifs.ContainsKey(nif) Then
                DcNifs.Add(nif, Cliente)
            End If
        Next

        Dim serverAlunos As New Services.AlunosService
        ' A missing student or a student NIF unknown to the service adds nothing.
        Dim cAluno As DadosAluno = serverAlunos.GetAluno(Agenda.IdAluno, SessionHelper.NIFEscola)
        If cAluno IsNot Nothing AndAlso Not DcNifs.ContainsKey(cAluno.Nif) Then
            If DcClientesServico.ContainsKey(cAluno.Nif) Then
                Dim Cliente = DcClientesServico(cAluno.Nif)
                DcNifs.Add(cAluno.Nif, Cliente)
            End If
        End If
        For Each kv In DcResponsaveis
            If Not DcClientesServico.ContainsKey(kv.Value.Nif) Then
                Continue For
            End If
            Dim Cliente As DadosCliente = DcClientesServico(kv.Value.Nif)
            If Not DcNifs.ContainsKey(kv.Value.Nif) Then
                DcNifs.Add(kv.Value.Nif, Cliente)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Public entry that opens the form on a single document. It fetches every pending document
    ''' dated from 2000-01-01 to today and keeps the ones matching type, series and number. For
    ''' example, a match with Pendente 50 gets ValorAPagar 50, its client is selected, DD is chosen
    ''' and Preenche draws it. With no match the grid is left as it was.
    ''' </summary>
    Public Sub FiltraDocumento(TipoDoc As String, Serie As String, Numero As Integer)
        Dim ws As New ExternalServices.WebServiceFaturacao.Clientes.WsFaturacaoClientes(DadosAcesso)
        Dim err As String = ""
        LPendendes = ws.GetPendentes(err, New Date(2000, 1, 1), Date.Today)
        LPendendes = LPendendes.FindAll(Function(x) x.TipoDoc = TipoDoc AndAlso x.Serie = Serie AndAlso x.NumDoc = Numero)
        If LPendendes.Count = 0 Then
            Return
        End If
        LPendendes.ForEach(Sub(x) x.ValorAPagar = x.Pendente)
        ' Setting the selection in code does not clear LPendendes, because
        ' CmbCliente_SelectedValueChanged ignores changes made while the combo lacks focus.
        ' Preenche therefore shows the filtered list.
        CmbCliente.SelectedValue = LPendendes(0).Nif
        CmbModoPag.SelectedValue = "DD"
        Preenche()
    End Sub

    ''' <summary>
    ''' Loads every payment mode. FiltraModosPag and MudaVisibilidadeConta work on this full list.
    ''' </summary>
    Private Sub CarregaModosPagamento()
        Dim ws As New Faturacao.ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(DadosAcesso)
        Dim err As String = ""
        ListaModosPagamento = ws.GetModosPagamento(err, False)
    End Sub

    ''' <summary>
    ''' Each mode shows as "code - description" with the code as its value. EscolheModo then picks
    ''' the default for the current document type.
    ''' </summary>
    Private Sub PreencheComboModoPagamento(ListaModos As List(Of ModosPagamento))
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()
        For Each Modo In ListaModos
            dt.Rows.Add(Modo.CodMov, Modo.CodMov + " - " + Modo.Desc)
        Next
        dt.AcceptChanges()
        CmbModoPag.DataSource = dt
        CmbModoPag.DisplayMember = "Descricao"
        CmbModoPag.ValueMember = "ID"

        EscolheModo()
    End Sub

    ''' <summary>
    ''' Default mode: in Angola, the REC code gets NUM and any other type gets MB. Elsewhere the
    ''' configured default is used, or NUM. DPP and ADI types then clear and hide the mode, because
    ''' those documents take none. With no type selected, nothing changes.
    ''' </summary>
    Private Sub EscolheModo()
        Dim tipoDocSelecionado As String = CStr(CmbTipoDoc.SelectedValue)
        Dim tpDoc = DadosAcesso.TipoDocs.Find(Function(x) x.CodTipoDoc = tipoDocSelecionado)
        If tpDoc Is Nothing Then
            Return
        End If
        If Angola Then
            ' This compares the type code itself with "REC", not its TipoIdent.
            If tipoDocSelecionado = "REC" Then
                CmbModoPag.SelectedValue = "NUM"
            Else
                CmbModoPag.SelectedValue = "MB"
            End If
        Else
            If Not String.IsNullOrEmpty(_ConfGeral.ModoPagPorDefeito) Then
                CmbModoPag.SelectedValue = _ConfGeral.ModoPagPorDefeito
            Else
                CmbModoPag.SelectedValue = "NUM"
            End If
        End If
        CmbModoPag.Visible = True
        lblModoPag.Visible = True

        If tpDoc.TipoIdent = ExternalServices.TipoDoc.DPP OrElse tpDoc.TipoIdent = ExternalServices.TipoDoc.ADI Then
            CmbModoPag.SelectedItem = Nothing
            CmbModoPag.Visible = False
            lblModoPag.Visible = False
        End If


        MudaVisibilidadeConta()
    End Sub

    ''' <summary>
    ''' Only with cash-account access. Each value is an ID built from the account and its bank,
    ''' which CriarRecibo later splits into account and bank IDs. The combo starts with no
    ''' selection.
    ''' </summary>
    Private Sub PreencheComboContaBancaria()
        If Not _temAcessoContasCaixa Then
            Return
        End If
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()

        Dim ws As New Faturacao.ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(DadosAcesso)
        Dim err As String = ""
        Dim ListaContas = ws.GetContasBancarias(err)
        For Each conta In ListaContas
            dt.Rows.Add(conta.GetId(DadosAcesso), conta.Conta & " - " & conta.Descr)
        Next

        dt.AcceptChanges()
        CmbConta.DataSource = dt
        CmbConta.DisplayMember = "Descricao"
        CmbConta.ValueMember = "ID"
        CmbConta.SelectedItem = Nothing
    End Sub

    ''' <summary>
    ''' Redraws the grid from LPendendes without refetching when the list is already loaded, so
    ''' values edited through JEditarValor survive, unlike PreencheGrid. Rows are rebuilt unticked,
    ''' so earlier selections are lost. Documents with the same Documento key are shown once.
    ''' </summary>
    Private Sub Preenche()
        If DeixaEditarValorPendente Then
            dgImgEditar.Image = StylerInit.ImgEditCellDG
        End If
        If CmbCliente.SelectedItem Is Nothing Then
            Return
        End If
        Dim Nif As String = CStr(CmbCliente.SelectedValue)
        If LPendendes Is Nothing Then
            Dim ws As New Faturacao.ExternalServices.WebServiceFaturacao.Clientes.WsFaturacaoClientes(DadosAcesso)
            Dim err As String = ""
            LPendendes = ws.GetPendentesCliente(Nif, "", err)
        End If
        Dim dcDocs As Dictionary(Of String, String) = GetDcIdDocDescricaoLinhasPendendentes(Nif)
        Dim Imagem As Gizmox.WebGUI.Common.Resources.AssemblyResourceHandle = MyResources.GetIcon(MyResourcesIcons.lapis)
        DGPendentes.Rows.Clear()
        Dim DcDocsNaoColocar As New Dictionary(Of String, String)

        ' Descriptions are shown only for PRO types, looked up by document ID in dcDocs.
        Dim lTpDocsMostrarNomePR = DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = ExternalServices.TipoDoc.PRO) _
            .Select(Function(x) x.CodTipoDoc).ToList()

        CheckCarregamentoDocsInDD()

        For Each Pendente As DocumentosPendentes In LPendendes
            Dim Chave As String = Pendente.Documento
            If DcDocsNaoColocar.ContainsKey(Chave) Then
                Continue For
            End If
            Dim ExisteInDCDD As String = ""
            ' Relies on CheckCarregamentoDocsInDD having filled the set just above.
            If _hDocsDebitoDireto.Contains(Pendente.IdDoc) Then
                ExisteInDCDD = "Sim"
            End If

            Dim nomePR As String = ""
            If lTpDocsMostrarNomePR.Contains(Pendente.TipoDoc) Then
                nomePR = dcDocs.Try(Pendente.IdDoc, "")
            End If

            ' Column order: tick, date, document, total, pending, NIF, value to pay, direct-debit
            ' flag, description, uncollectible, edit image. Other methods read the tick as
            ' Cells(0).
            Dim IdGrid = DGPendentes.Rows.Add(False, Pendente.DataDocStr, Pendente.Documento, Pendente.Total.ToString("0.00"),
                                 Pendente.Pendente.ToString("0.00"), Pendente.Nif, Pendente.ValorAPagar.ToString("0.00"),
                                 ExisteInDCDD, nomePR, Pendente.Incobravel, Imagem)
            With DGPendentes.Rows(IdGrid)
                .Tag = Pendente
                .Cells(dgchkIncobravel.Index).ToolTipText = "Marcar/Desmarcar como incobrável"
                ' Uncollectible rows turn red and their tick and edit cells become read-only, so
                ' they cannot join a receipt.
                If Pendente.Incobravel Then
                    .Cells(dgChkRegularizar.Index).ReadOnly = True
                    .Cells(dgImgEditar.Index).ReadOnly = True
                    .Cells(dgImgEditar.Index).Value = Nothing
                    .DefaultCellStyle.ForeColor = Color.Red
                End If
            End With

            DcDocsNaoColocar.Add(Pendente.Documento, Pendente.Documento)

            If Not DeixaEditarValorPendente Then
                DGPendentes.Rows(IdGrid).Cells(dgImgEditar.Index).ReadOnly = True
                DGPendentes.Rows(IdGrid).Cells(dgImgEditar.Index).Value = Nothing
            End If
        Next

        ' Saving is possible only when there is at least one row.
        If DGPendentes.Rows.Count = 0 Then
            BtGravar.Enabled = False
        Else
            BtGravar.Enabled = True
        End If

        ' Zeroed first; CalculaTotalARegularizar then writes the selected total, which is 0.00
        ' right after a redraw.
        txtValorEntregue.Text = CDbl(0).ToString()

        CalculaTotalARegularizar()
    End Sub
    ''' <summary>
    ''' Sums ValorAPagar of ticked rows that are not uncollectible. Each value and the running total
    ''' are rounded to the product decimal places; for example, 10.004 and 5.10 at two places give
    ''' 15.10. Writing txtValorEntregue fires its TextChanged handler, which recomputes the excess,
    ''' zero when equal.
    ''' </summary>
    Private Sub CalculaTotalARegularizar()
        Dim TOTAL As Double = 0.0
        Dim arredondaQtd As Integer = ApplicationHelper.DaNumCasasDecimaisArredProdutos(SessionHelper.NIFEscola)
        For i As Integer = 0 To DGPendentes.Rows.Count - 1
            Dim Linha As DataGridViewRow = DGPendentes.Rows(i)
            If CBool(Linha.Cells(dgchkIncobravel.Index).Value) Then
                Continue For
            End If
            Dim Estado As Boolean = CBool(Linha.Cells(0).Value)
            If Estado Then
                Dim Pend As DocumentosPendentes = TryCast(Linha.Tag, DocumentosPendentes)
                Dim ValorParcial As Double = Utils.Arredonda(Pend.ValorAPagar, arredondaQtd)
                TOTAL = Utils.Arredonda(TOTAL + ValorParcial, arredondaQtd)
            End If
        Next

        TxtTotal.Text = TOTAL.ToString("0.00")
        txtValorEntregue.Text = TOTAL.ToString("0.00")
    End Sub
    ''' <summary>
    ''' Sums the raw values and rounds once to two places, unlike CalculaTotalARegularizar. Three
    ''' rows of 0.333 give 0.999, which becomes 1.00, where rounding each row first would give 0.99.
    ''' BtGravar_Click uses this value for its sign checks.
    ''' </summary>
    Private Function DevTotalARegularizar() As Double
        Dim total As Double = 0.0
        For i As Integer = 0 To DGPendentes.Rows.Count - 1
            Dim Linha As DataGridViewRow = DGPendentes.Rows(i)
            If CBool(Linha.Cells(dgchkIncobravel.Index).Value) Then
                Continue For
            End If
            Dim Estado As Boolean = CBool(Linha.Cells(0).Value)
            If Estado Then
                Dim Pend As DocumentosPendentes = TryCast(Linha.Tag, DocumentosPendentes)
                total += Pend.ValorAPagar
            End If
        Next
        Return Utils.Arredonda(total, 2)
    End Function

    ''' <summary>
    ''' Counts every ticked row, including uncollectible ones, unlike the totals.
    ''' </summary>
    Private Function DevNumLinhasSeleccionadas() As Integer
        Dim NumLinhas As Integer = 0
        For i As Integer = 0 To DGPendentes.Rows.Count - 1
            Dim Linha As DataGridViewRow = DGPendentes.Rows(i)
            Dim Estado As Boolean = CBool(Linha.Cells(0).Value)
            If Estado Then
                NumLinhas += 1
            End If
        Next

        Return NumLinhas
    End Function

    ''' <summary>
    ''' Copies the control values into fields, registers ConcluirTarefa to run when the progress
    ''' form finishes, and starts the task. An exception thrown while starting it is stored in
    ''' _ErroBarraProgresso rather than raised.
    ''' </summary>
    Private Sub CallProgressBarCriarRecibo(valorExcesso As Double, criaReciboAdiantamento As Boolean, tipoRAD As String,
                                           numCheque As String, bancoCheque As String, idBanco As String,
                                           contaBancaria As String)
        _SerieDoc = cbSerie.SelectedValue
        _DataDoc = DpDataDoc.Value.Date
        Utilizador = Utils.DaNomeUtilizador()
        IDUtilizador = SessionHelper.PKUtilizador.ToString()
        _observacoes = txtObs.Text
        _ErroBarraProgresso = ""
        PBar = New TaskBarEx.FrmProgressBar("JRecebimentosCriarRecibo", True)
        PBar.SetTitle("Criar recibo")
        PBar.Terminou(Sub() ConcluirTarefa())
        Try
            PBar.RunTask(Sub() DoCriarRecibo(IDSessao, NumCasasDec, bConsumidorFinal, DadosAcesso, _ConfGeral, SessionHelper.NIFEscola, valorExcesso, criaReciboAdiantamento, tipoRAD, numCheque, bancoCheque, idBanco, contaBancaria))

        Catch ex As Exception
            _ErroBarraProgresso = ex.ToString()
        End Try
    End Sub

#Region "Propriedades"
    ''' <summary>
    ''' Set in PopulateForm from a NIF check. Together with Angola it adds TRF to ModoPagContaCaixa
    ''' and applies the account-per-mode rules.
    ''' </summary>
    Private _IxbeTor As Boolean

#End Region

#Region "Gravar documento"

    ''' <summary>
    ''' Runs one receipt in three progress steps. For an advance receipt it first picks a zero-rate
    ''' VAT code, preferring exemption M99, then M10, then M07, leaving it empty when none exists.
    ''' EstaAGerarDocumentoAgenda stays True while documents are generated and is reset on every
    ''' exit path, so other saves see the generation in progress.
    ''' </summary>
    Private Sub Executar(ByVal valorExcesso As Double, ByVal criaReciboAdiantamento As Boolean, ByVal tipoRAD As String, ByVal numCheque As String, ByVal bancoCheque As String, ByVal idBanco As String, ByVal contaBancaria As String)

        _ErroBarraProgresso = ""
        Dim max As Integer = 3
        Dim codIvaEscolhido As String = ""

        If criaReciboAdiantamento Then
            Dim ivaServ As New Faturacao.Services.IvaService
            Dim lista As List(Of CodigosIVA) = ivaServ.GetListaTaxaIva(GetCnnStrIdent)

            Dim iva As CodigosIVA = lista.Find(Function(x) x.Taxa = 0 AndAlso x.CodigoMotivoIsencao = "M99")
            If Not iva Is Nothing Then
                codIvaEscolhido = iva.CodIva
            End If

            If codIvaEscolhido = "" Then
                iva = lista.Find(Function(x) x.Taxa = 0 AndAlso x.CodigoMotivoIsencao = "M10")
                If Not iva Is Nothing Then
                    codIvaEscolhido = iva.CodIva
                End If
            End If

            If codIvaEscolhido = "" Then
                iva = lista.Find(Function(x) x.Taxa = 0 AndAlso x.CodigoMotivoIsencao = "M07")
                If Not iva Is Nothing Then
                    codIvaEscolhido = iva.CodIva
                End If
            End If
        End If

        Try

            ' Three progress steps: preparing, creating the receipt, and done.
            PBar.SetMinMaxProgressBar(1, max)
            PBar.ReportProgress(1, "", "preparar dados...")

            Dim ws As New ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(DadosAcesso)

            '-1 impedir que o utilizador feche o pidGeral enquanto gera doc na agenda
            ApplicationHelper.EstaAGerarDocumentoAgenda = True

            Dim serv As New DocumentosLiquidacaoService

            ' The list is replaced by the form's single agenda ID and every document is tied to
            ' it, so the loop below runs once over all of LstDoc.
            Dim lstIdsAgenda As List(Of Integer) = LstDoc.Select(Function(x) x.RefIdAgenda).Distinct.ToList
            lstIdsAgenda = New List(Of Integer) From {Agenda.ID}
            LstDoc.ForEach(Sub(x) x.RefIdAgenda = Agenda.ID)



            Dim serConfMulti As New ConfigMultibancoService
            ' When no multibanco service is configured this is Nothing and reference cancellation
            ' is skipped.
            Dim servRefMB As ExternalServices.Multibanco.IReferenciasMultibanco = serConfMulti.GetService

            Dim servLogs As New LogsService

            PBar.ReportProgress(2, "", "Criar recibo...")
            Dim tpDocSIRef As IEnumerable(Of String) = DadosAcesso.GetTiposDocs(New List(Of ExternalServices.TipoDoc) From {ExternalServices.TipoDoc.SaldosIniciais})


#Region "GRAVAR ADIANTAMENTO"

            Dim docLiquid As DocumentoDeLiquidacao
            Dim docEx As Documento


            ' The loop runs once, since lstIdsAgenda holds only the form's agenda.
            For Each IdAgen As Integer In lstIdsAgenda

                Dim lstDocsAgenda As List(Of Documento) = LstDoc.FindAll(Function(x) x.RefIdAgenda = IdAgen)

                ' The list is never empty here: every document carries this agenda ID, and
                ' BtGravar_Click needs at least one ticked row.
                Dim clienteNome As String = lstDocsAgenda.Item(0).Cliente.Nome
                Dim clienteNif As String = lstDocsAgenda(0).Cliente.Nif
                Dim msgError As String = ""
                ' A Nothing result means the service refused the receipt, and msgError holds its
                ' reason.
                docEx = ws.CriaRecibo(lstDocsAgenda, ModoPag, _SerieDoc, TipoDoc, msgError, contaBancaria, _DataDoc, Utilizador, _observacoes, numCheque, bancoCheque, idBanco)
                If docEx Is Nothing Then

                    ' A failed entry is recorded and logged, and the loop stops, so no receipt
                    ' lines, references or advance receipt are handled.
                    ListaResultados.Add(New ResultadosFaturacao("", "",
                                                    False,
                                                    msgError, clienteNome, clienteNif, "",
                                                    "", "",
                                                    0, "",
                                                         "", "", False))
                    '-2 imper fechar
                    ApplicationHelper.EstaAGerarDocumentoAgenda = False

                    GravaLogErro(lstDocsAgenda, clienteNome, IDUtilizador, Utilizador, msgError)
                    Exit For

                End If
                ' The returned document's mode and client are overwritten with the values used in
                ' the request.
                docEx.ModoPag = ModoPag
                docEx.Cliente.Nome = clienteNome
                docEx.Cliente.Nif = clienteNif


                'CRIAR OS DOCUMENTOS EM AVISO_CONTAS_CORRENTE QUANDO TENTA FAZER RECIBO EM TIPO RECIBO
                Dim relac As ReciboLinhas = serv.GravaReciboLinhas(docEx, IdAgen, False, DadosAcesso, Utilizador)
                docLiquid = relac.Recibo

                'GRAVAR LOGS
                servLogs.GravaLogDocumento(docEx, IDUtilizador, "JRecebimentos ()=> Executar", Utilizador, DadosAcesso)

                ListaResultados.Add(New ResultadosFaturacao("", "",
                                                    True,
                                                    msgError, docEx.Cliente.Nome, docEx.Cliente.Nif, docLiquid.GetDescricaoDoc,
                                                    docEx.IDdoc, docEx.TipoDocumento,
                                                    docEx.Numero, docEx.Serie, docEx.Cliente.CodEntidade, docEx.TipoDocExterno, docEx.TotalDocumento))

                ' Lines that pass PodeEntrarListaAVConclusao are stored as pending current-account
                ' documents, each once, with an extra result entry.
                Dim listLinhaPorAVConcluir As List(Of LinhaDocumentoDeLiquidacao) = relac.Linhas.FindAll(AddressOf PodeEntrarListaAVConclusao)
                Select Case listLinhaPorAVConcluir.Count > 0
                    Case True
                        Dim servDPCC As New DocumentosPendentesCCService
                        For Each linha As LinhaDocumentoDeLiquidacao In listLinhaPorAVConcluir
                            ' Skips documents already stored, so saving twice does not duplicate
                            ' them.
                            Dim reg As Boolean = servDPCC.ExisteDoc(linha.IdDocOrig)
                            If reg = False Then
                                servDPCC.SaveDocumento(New DBASE.Models.Documentos.DocumentoPendenteCC(0, linha.IdDocOrig, docEx.Cliente.CodEntidade, docEx.Cliente.Nome,
                                                                                                docEx.Cliente.Nif, linha.TipoDocOrig, linha.TipoDocOrig, linha.SerieOrig, linha.NumDocOrig,
                                                                                 docEx.DataDoc, docEx.DataDoc, linha.ValorRecebido, False, "", "", "", "", docLiquid.CreatedOnExternal, docLiquid.ModifiedOnExternal, IdAgen), Utilizador)
                                ListaResultados.Add(New ResultadosFaturacao("", "",
                                                    True,
                                                    msgError, docEx.Cliente.Nome, docEx.Cliente.Nif, linha.TipoDocOrig & " " & linha.SerieOrig & "/" & linha.NumDocOrig,
                                                    linha.IdDocOrig, linha.TipoDocOrig,
                                                         linha.NumDocOrig, linha.SerieOrig, docEx.Cliente.CodEntidade, linha.TipoDocOrig,
                                                         linha.ValorRecebido))

                            End If
                        Next
                End Select

                'Cancelar todas as referencias multibanco dos documentos em causa
                If servRefMB IsNot Nothing Then
                    ' Each paid document's multibanco references are cancelled, whichever branch
                    ' ran above.
                    For Each doc In lstDocsAgenda
                        servRefMB.CancelaReferenciaIdDoc(doc.IDdoc)
                    Next
                End If

                ' An advance receipt is created only when no line was stored as pending and a RAD
                ' type exists. It uses the _ValorExcesso field and the series of the receipt just
                ' created.
                If listLinhaPorAVConcluir.Count = 0 AndAlso criaReciboAdiantamento AndAlso tipoRAD <> "" Then

                    ' The call returns an empty string on success, so any text stops the loop and
                    ' is kept as the progress error.
                    _ErroBarraProgresso = CriaDocumentoReciboAdiantamento(docEx.Cliente, docEx.DataDoc, tipoRAD, docEx.Serie, _ValorExcesso, docEx.ModoPag, codIvaEscolhido, IDUtilizador, _usaAdiantamentos, Utilizador, contaBancaria, idBanco)
                    If _ErroBarraProgresso <> "" Then
                        '-3 impedir fechar...
                        ApplicationHelper.EstaAGerarDocumentoAgenda = False
                        Exit For '------------------------------------------------->>>>
                    End If
                End If

            Next


#End Region

            PBar.ReportProgress(max, "", "")


        Catch ex As Exception
            ' Any exception becomes a failed result entry and a log record, and the progress bar
            ' still moves to its end.
            ApplicationHelper.EstaAGerarDocumentoAgenda = False

            _ErroBarraProgresso = ex.ToString

            ListaResultados.Add(New ResultadosFaturacao("", "",
                                                    False,
                                                    _ErroBarraProgresso, "", "", "",
                                                    "", "",
                                                    0, "",
                                                         "", "", False))

            GravaLogErro(Nothing, "", IDUtilizador, Utilizador, ex.Message)
            PBar.ReportProgress(max, "", "")

        Finally
            '-5 permite fechar...
            ApplicationHelper.EstaAGerarDocumentoAgenda = False
            PBar.ReportProgress(max, "", "")
        End Try
        PBar.ReportProgress(max, "", "")
        '-4 permite fechar
        ApplicationHelper.EstaAGerarDocumentoAgenda = False

    End Sub

    ''' <summary>
    ''' Logs a save failure. With documents, the text lists them as "type series/number" joined by
    ''' commas, then the client and the error, for example "Docs: FT A/1,FT A/2, Cliente: X, erro:
    ''' Y". Any exception from logging is swallowed, so a logging failure never reaches the caller.
    ''' </summary>
    Private Sub GravaLogErro(ByVal lstDocsAgenda As List(Of Documento), clienteNome As String, ByVal idUt As String, utiliz As String, ByVal msg As String)
        Try
            Dim servLogs As New LogsService
            If Not lstDocsAgenda Is Nothing AndAlso lstDocsAgenda.Count > 0 Then
                Dim ls = lstDocsAgenda.Select(Function(x) x.TipoDocumento & " " & x.Serie & "/" & x.Numero)
                Dim str As String = "Docs: " & String.Join(",", ls) & ", Cliente: " & clienteNome & ", erro: " & msg
                servLogs.GravaLogGeneralizado(idUt, "JRecebimentos ()=> Executar", "ERRO GRAVAR RECIBO", str, utiliz)
            Else
                servLogs.GravaLogGeneralizado(idUt, "JRecebimentos ()=> Executar", "ERRO GRAVAR RECIBO", msg, utiliz)
            End If


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Registered with PBar.Terminou. It releases the generation flag and closes the form with the
    ''' collected results.
    ''' </summary>
    Private Sub ConcluirTarefa()

        '-6 permite fechar
        ApplicationHelper.EstaAGerarDocumentoAgenda = False

        Fechar(ListaResultados)
    End Sub
#End Region


#Region "Recibo nos documentos de um Cliente"

    ''' <summary>
    ''' Criar Recibo para pagamento das faturas selecionadas
    ''' Se o BIT for true em CriaReciboAdiantamento cria depois o AD
    ''' </summary>
    Private Sub CriarRecibo(ByVal valorExcesso As Double, ByVal criaReciboAdiantamento As Boolean, tipoParaRAD As String)
        Dim cnnStr As String = System.Configuration.ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString

        Dim servAgenda As New AgendaService        'obj por ser usado nas comunicadas

        '-11 imper fechar
        If ApplicationHelper.VerificaSePodeGravarAgenda(Agenda) = False Then
            Me.Close()
            Me.Dispose()
            RaiseEvent ErroConcurrencial()
            Exit Sub
        End If

        Dim TxtErro As String = ""
        ' Without a connection the user is warned and nothing is sent.
        Dim Ligacao As Boolean = Utils.TestarLigacao(TxtErro)
        If Not Ligacao Then
            MyMsg.W(TxtErro)
            Exit Sub
        End If

        Dim listaDocs As New List(Of Documento)
        Dim servDoc As New DocumentosGeralService

        ' One Documento per ticked row, built from the pending document in the row tag.
        For index = 0 To DGPendentes.Rows.Count - 1
            Dim row As Gizmox.WebGUI.Forms.DataGridViewRow = DGPendentes.Rows(index)
            Dim check As Boolean = CBool(row.Cells.Item(0).Value)

            If Not check Then Continue For

            Dim doc As Faturacao.ExternalServices.Domain.DocumentosPendentes = TryCast(row.Tag, Faturacao.ExternalServices.Domain.DocumentosPendentes)

            ' Comparing an Integer with Nothing tests for 0, so a document with no agenda falls
            ' back to the form's agenda.
            Dim idAgenda As Integer = servDoc.GetIdAgendaDoDocumento(doc.TipoDoc, doc.Serie, doc.Numero)

            '##70761 - essa funcionalidade aplica-se aos financeiros, pois haverá financeiros que acompanham uma prestação e outros que ficaram sozinhos
            '##para estes não existe agenda associada
            If idAgenda = Nothing Then idAgenda = Agenda.ID

            Dim d As New Documento
            d.TipoDocumento = doc.TipoDoc
            d.Serie = doc.Serie
            d.Numero = doc.Numero
            d.IDdoc = doc.IdDoc
            d.RefIdAgenda = idAgenda
            ' The receipt value is the possibly edited ValorAPagar, not the full pending amount,
            ' so partial payments go through here.
            d.TotalDocumento = doc.ValorAPagar
            d.Cliente.Nif = doc.Nif
            d.Cliente.Nome = doc.NomeCliente
            d.Cliente.CodEntidade = doc.CodEntidade
            d.DataDoc = DataDocumentoEmitir

            'O valor de Excesso só é criado caso não seja para criar Rad
            If criaReciboAdiantamento AndAlso Not String.IsNullOrEmpty(tipoParaRAD) Then
                d.ValorExcesso = 0
            Else
                d.ValorExcesso = valorExcesso
            End If

            d.DescricaoDoc = doc.TipoDoc & " " & doc.Serie & "/" & doc.Numero
            listaDocs.Add(d)
        Next

        ' Stays empty when no mode is selected, as with DPP and ADI types, where the combo is
        ' hidden.
        ModoPag = ""
        If Not CmbModoPag.SelectedItem Is Nothing Then
            ModoPag = CmbModoPag.SelectedValue
        End If

        'Obter o Banco e a ContaBancária
        Dim Conta As String = ""
        Dim idBanco As String = ""
        ' For Angola or _IxbeTor, the account is taken only for payment modes in
        ' ModoPagContaCaixa. Otherwise it is taken only when the user has cash-account access. The
        ' selected value encodes both the account ID and the bank ID.
        If Angola OrElse _IxbeTor Then
            ' For Angola and _IxbeTor the account is sent only for modes in ModoPagContaCaixa.
            ' Elsewhere it is sent whenever cash-account access exists and an account is selected.
            If ModoPagContaCaixa.Contains(ModoPag) And Not CmbConta.SelectedItem Is Nothing Then
                Conta = Faturacao.ExternalServices.Domain.ContasBancarias.GetIdContaFromHash(CmbConta.SelectedValue)
                idBanco = Faturacao.ExternalServices.Domain.ContasBancarias.GetIdBancoFromHash(CmbConta.SelectedValue)
            End If
        Else
            If _temAcessoContasCaixa And Not CmbConta.SelectedItem Is Nothing Then
                Conta = Faturacao.ExternalServices.Domain.ContasBancarias.GetIdContaFromHash(CmbConta.SelectedValue)
                idBanco = Faturacao.ExternalServices.Domain.ContasBancarias.GetIdBancoFromHash(CmbConta.SelectedValue)
            End If
        End If

        ' When any ticked document is a RAD type and the chosen receipt is an NC type, every
        ' ticked document must be a RAD or invoice type. For example, a RAD plus a debit note
        ' under NC is refused.
        Dim tpDocSIRef As HashSet(Of String) = DadosAcesso.GetTiposDocs(New List(Of ExternalServices.TipoDoc) From {ExternalServices.TipoDoc.RecibosAdiantamento})
        Dim tpDocNC As HashSet(Of String) = DadosAcesso.GetTiposDocs(New List(Of ExternalServices.TipoDoc) From {ExternalServices.TipoDoc.RecibosNotasCredito})
        Dim tpFr As HashSet(Of String) = DadosAcesso.GetTiposDocs(New List(Of ExternalServices.TipoDoc) From {ExternalServices.TipoDoc.RecibosAdiantamento, ExternalServices.TipoDoc.Faturas})
        If listaDocs.Exists(Function(x) tpDocSIRef.Contains(x.TipoDocumento)) AndAlso tpDocNC.Contains(TipoDoc) Then
            If listaDocs.Exists(Function(x) tpFr.Contains(x.TipoDocumento) = False) Then
                MyMsg.W("Para criar recibo com " & TipoDoc & " tem que haver apenas tipos de documento Recibos de adiantamento e Faturas")
                Exit Sub
            End If
        End If

        ' The documents are kept for Executar, which reads this list.
        LstDoc = listaDocs

        ListaResultados = New List(Of ResultadosFaturacao)

        Dim numCheque As String = txtCheque.Text
        Dim bancoCheque As String = txtBancoCheque.Text

        CallProgressBarCriarRecibo(valorExcesso, criaReciboAdiantamento, tipoParaRAD, numCheque, bancoCheque, idBanco, Conta)

    End Sub

    ''' <summary>
    ''' The form is closed and disposed before GravouDados is raised, so handlers get only the
    ''' result list.
    ''' </summary>
    Private Sub Fechar(ByVal LstResul As List(Of ResultadosFaturacao))
        Me.Close()
        Me.Dispose()
        RaiseEvent GravouDados(LstResul)
    End Sub


#End Region

    ''' <summary>
    ''' Checks run in order and stop at the first failure: known document type, a ticked row, a
    ''' non-negative total for Recibos types, a mode unless FaturasRecibos or RecibosNotasCredito, a
    ''' valid series, cheque data, account rules, the sign for Adiantamentos, no generation in
    ''' progress, then the excess. Only then does CriarRecibo run.
    ''' </summary>
    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click
        TipoDoc = cmbTipoDoc.SelectedValue

        Dim ConfTipoDoc As ConfigTipoDoc = DadosAcesso.TipoDocs.Find(Function(x) x.CodTipoDoc = TipoDoc)
        If ConfTipoDoc Is Nothing Then Exit Sub

        DataDocumentoEmitir = DpDataDoc.Value

        Dim devTotal As Double = DevTotalARegularizar()

        If DevNumLinhasSeleccionadas() = 0 Then
            MyMsg.W("Indique os documentos que pretende regularizar")

        ElseIf devTotal < 0 AndAlso ConfTipoDoc.TipoIdent = ExternalServices.TipoDoc.Recibos Then
            MyMsg.W("O total a regularizar deve ser superior ou igual a zero")

        ElseIf CmbModoPag.SelectedItem Is Nothing AndAlso ConfTipoDoc.TipoIdent <> ExternalServices.TipoDoc.FaturasRecibos AndAlso ConfTipoDoc.TipoIdent <> ExternalServices.TipoDoc.RecibosNotasCredito Then
            MyMsg.W("Indique o modo de pagamento")

        ElseIf cbSerie.SelectedItem Is Nothing Then
            MyMsg.W("Indique a série")

        ElseIf SeriesValidas(True) = False Then
            ' An invalid series shows its panel; SeriesValidas has already written the message.
            pnlSeriesInvalidas.Visible = True

        Else

            ' MudaVisibilidadeConta shows the cheque panel only for cheque-type modes. Then the
            ' cheque number is required, plus either the bank text or an account, depending on the
            ' integration.
            If pnlCheque.Visible Then

                If txtCheque.Text = "" Then
                    MyMsg.W("Indique o nº de cheque")
                    Exit Sub
                End If

                If FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola) Then
                    If txtBancoCheque.Text = "" Then
                        MyMsg.W("Indique o banco do cheque")
                        Exit Sub
                    End If

                Else
                    If CmbConta.SelectedItem Is Nothing Then
                        MyMsg.W("Indique o banco")
                        Exit Sub
                    End If
                End If

            Else
                ' Clears the number when the panel is hidden, so an old value is not sent with a
                ' non-cheque mode.
                txtCheque.Text = ""

            End If

            If VerificaModoPagContaBancaria() = False Then Exit Sub

            ' Adiantamentos types pay the client back, so 12.50 is refused while -12.50 or 0 goes
            ' on.
            If ConfTipoDoc.TipoIdent = ExternalServices.TipoDoc.Adiantamentos AndAlso devTotal > 0 Then
                MyMsg.W("Para gerar o pagamento ao cliente o valor a regularizar deve ser negativo")
                Exit Sub
            End If

            ' The flag is application-wide, so a generation started elsewhere blocks this save.
            If ApplicationHelper.EstaAGerarDocumentoAgenda Then
                MyMsg.W("Neste momento não é possivel criar documento porque outros documentos estão a ser emitidos por parte de outro utilizador.")
                Exit Sub
            End If

            _ValorExcesso = 0
            ' Empty when no RAD type is configured. ValidaDadosReciboAdiantamento then refuses an
            ' excess, and Executar skips the advance receipt.
            Dim primeiroTipoDocRAD As String = DadosAcesso.GetPrimeiroTipoDoc(ExternalServices.TipoDoc.RecibosAdiantamento)

            If _usaAdiantamentos Then
                If Not IsNumeric(txtExcesso.Text) Then
                    MyMsg.W("O Valor em excesso não é válido.")
                    Exit Sub
                End If

                ' Recomputed from the current grid and text instead of trusting the stored field.
                _ValorExcesso = CalculaValorEmExcesso()
                ' In Angola the excess is never turned into an advance receipt, so its series is
                ' not checked.
                If _ValorExcesso > 0 AndAlso Angola = False Then
                    If ValidaDadosReciboAdiantamento(_ValorExcesso, primeiroTipoDocRAD) = False Then Exit Sub
                End If
            End If

            Dim criaRecibAdiantamento As Boolean = _usaAdiantamentos AndAlso _ValorExcesso > 0 AndAlso Angola = False
            CriarRecibo(_ValorExcesso, criaRecibAdiantamento, primeiroTipoDocRAD)

        End If

    End Sub

#Region "Séries"

    ''' <summary>
    ''' Indica se todas as séries utilizadas são válidas à data do documento
    ''' </summary>
    Private Function SeriesValidas(ByVal MostrarErro As Boolean) As Boolean

        Dim serverGestorAcessosWs As New API.V1.AcessoAoServico(GetCnnStrIdent)  'PODE PASSÁ-LO DE UTILIZADORES DA SESSAO
        Dim DadosAcessoTemp As AcessoServico = serverGestorAcessosWs.Get(1)

        Dim codTipoDoc As String = cmbTipoDoc.SelectedValue
        Dim listSeries As List(Of SeriesDocs) = ApplicationHelper.GetSeriesRecibo(codTipoDoc)

        Dim tiposDoc As List(Of ConfigTipoDoc) = DadosAcessoTemp.TipoDocs
        Dim ano As Integer = DpDataDoc.Value.Year
        Dim erro As String = ""

        If tiposDoc.Count = 0 Or listSeries.Count = 0 Then
            erro = "Não existem séries definidas para o ano " & ano

            lbErrosSeries.Text = erro

            Return False

        Else
            Dim TipoDocum As ConfigTipoDoc = DadosAcesso.TipoDocs.Find(Function(x) x.CodTipoDoc = codTipoDoc)
            ' An unknown type returns False with no message.
            If TipoDocum Is Nothing Then Return False 'A classe AcessoServico é que está inconsistente

            Dim s As String = cbSerie.SelectedValue
            Dim serie As Faturacao.ExternalServices.Domain.SeriesDocs = listSeries.Find(Function(x) x.Serie = s)
            If serie Is Nothing Then
                erro = "A série '" & s & "' não é válida para o tipo de documento " & codTipoDoc
                lbErrosSeries.Text = erro
                If MostrarErro Then MyMsg.W(erro)

                Return False

            Else
                Dim data As Date = DpDataDoc.Value.Date

                If data >= serie.DataInicial And data <= serie.DataFinal Then
                    '## se estiver dentro do prazo de validade deverá também verificar se está preenchida a sua comunicação devido a aos CodigosAT
                    If data.Year >= 2023 AndAlso ComunicaSerie(SessionHelper.NIFEscola, TipoDocum.TipoIdent) _
                       AndAlso TipoDocum.TipoIdent <> ExternalServices.TipoDoc.Adiantamentos AndAlso TipoDocum.TipoIdent <> ExternalServices.TipoDoc.FaturasRecibos AndAlso TipoDocum.TipoIdent <> ExternalServices.TipoDoc.RecibosNotasCredito Then

                        If String.IsNullOrEmpty(serie.CodigoAT) Then
                            erro = "A série '" & s & "' não está comunicada para o tipo de documento " & codTipoDoc
                            lbErrosSeries.Text = erro
                            If MostrarErro Then MyMsg.W(erro)

                            Return False
                        End If
                    End If

                    Return True

                Else
                    erro = "A série '" & s & "' não é válida para o tipo de documento " & codTipoDoc
                    lbErrosSeries.Text = erro
                    If MostrarErro Then MyMsg.W(erro)

                    Return False
                End If
            End If

        End If
    End Function

#End Region

    ''' <summary>
    ''' Qd existem linhas NC selecionadas o modo de pag é opcional
    ''' </summary>
    Private Function TemSoNCSelecionadas() As Boolean
        ' True only when at least one row is ticked and every ticked row is a credit-note type. It
        ' returns False at the first other type and also when nothing is ticked.
        Dim lasNC As Boolean = False

        Dim serverGestorAcessosWs As New API.V1.AcessoAoServico(GetCnnStrIdent)  'PODE PASSÁ-LO DE UTILIZADORES DA SESSAO

        'Os documentos para NC
        Dim tiposDocNC As HashSet(Of String) = DadosAcesso.GetTiposDocsNotaCredito

        For index = 0 To DGPendentes.Rows.Count - 1
            Dim row As Gizmox.WebGUI.Forms.DataGridViewRow = DGPendentes.Rows(index)
            Dim check As Boolean = CBool(row.Cells.Item(dgChkRegularizar.Index).Value)

            If Not check Then Continue For

            'Nota de credito
            Dim doc As Faturacao.ExternalServices.Domain.DocumentosPendentes = TryCast(row.Tag, Faturacao.ExternalServices.Domain.DocumentosPendentes)
            If Not tiposDocNC.Contains(doc.TipoDoc) Then Return False
            If tiposDocNC.Contains(doc.TipoDoc) Then lasNC = True

        Next


        Return lasNC
    End Function

    ''' <summary>
    ''' Header clicks are ignored. The uncollectible column saves or removes the mark at once; a
    ''' failed save leaves the document marked collectible, and Preenche redraws the grid, clearing
    ''' ticks. Other columns are ignored on uncollectible rows: the tick recalculates the total and
    ''' the edit image opens the value editor unless the document is paid by DD.
    ''' </summary>
    Private Sub DGPendentes_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGPendentes.CellContentClick
        If e.RowIndex < 0 Then Exit Sub
        Dim Linha As DataGridViewRow = DGPendentes.Rows(e.RowIndex)
        Dim Pendente As ExternalServices.Domain.DocumentosPendentes = TryCast(Linha.Tag, ExternalServices.Domain.DocumentosPendentes)
        If e.ColumnIndex = dgchkIncobravel.Index Then
            Pendente.Incobravel = CType(Linha.Cells(dgchkIncobravel.Index).Value, Boolean)
            Dim DCoumentoServ As New DBASE.Services.Documentos.DocumentosGeralService
            If Pendente.Incobravel Then
                If Not DCoumentoServ.ExisteDocIncobravel(Pendente.TipoDoc, Pendente.Serie, Pendente.Numero) Then
                    Dim DoucmentoIncobravel = DCoumentoServ.SaveDocumentoIncobravel(Pendente.TipoDoc, Pendente.Serie,
                        Pendente.Numero, Utils.DaNomeUtilizador())
                    If DoucmentoIncobravel Is Nothing Then Pendente.Incobravel = False
                End If
            Else
                DCoumentoServ.RemoveDocIncobravel(Pendente.TipoDoc, Pendente.Serie, Pendente.Numero)
            End If
            Preenche()
        Else
            If Pendente.Incobravel Then Exit Sub
            If e.ColumnIndex = dgChkRegularizar.Index Then
                CalculaTotalARegularizar()
            End If

            If e.ColumnIndex = dgImgEditar.Index Then
                If Pendente.ModoPag = "DD" Then Exit Sub
                Dim frm As New JEditarValor
                frm.PopulateForm(Pendente)
                ' AtualizouValor redraws with the edited value kept in the same
                ' DocumentosPendentes object.
                AddHandler frm.GravouDados, AddressOf AtualizouValor
                frm.ShowDialog()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Only changes made by the user count, so code that sets the client does not reload the grid.
    ''' Clearing LPendendes and calling PreencheGrid fetches the new client's documents.
    ''' </summary>
    Private Sub CmbCliente_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles CmbCliente.SelectedValueChanged
        If Not CmbCliente.Focused Then Exit Sub
        LPendendes = Nothing
        txtNif.Text = CStr(CmbCliente.SelectedValue)
        PreencheGrid()
    End Sub

    ''' <summary>
    ''' Preenche keeps LPendendes, so the new value shows, and the form is marked as edited.
    ''' </summary>
    Private Sub AtualizouValor(Pendente As ExternalServices.Domain.DocumentosPendentes)
        Preenche()
        dirtyWarning.IsInEditMode = True
    End Sub
    ''' <summary>
    ''' Saving is the control warned about, and grid edits count as changes.
    ''' </summary>
    Private Sub JRecebimentos_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        dirtyWarning.SetWarningControl(BtGravar)
        dirtyWarning.SetControlsToHandlerWhenDirty(DGPendentes)

    End Sub

    Private Sub CmbModoPag_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles CmbModoPag.SelectedValueChanged
        If Not CmbModoPag.Focused Then Exit Sub
        MudaVisibilidadeConta()
    End Sub

    ''' <summary>
    ''' Sets the cheque panel and the account combo from the current mode and document type. Under
    ''' the two integrations, modes of Tipo 1 show the cheque panel. The account is preselected from
    ''' the bank movement set for the mode; Angola and _IxbeTor then hide it for modes outside
    ''' ModoPagContaCaixa. FP types show it, RG types depend on the NIF, and other types hide and
    ''' clear it.
    ''' </summary>
    Private Sub MudaVisibilidadeConta()
        Dim UsaInovarSIGE As Boolean = FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola)
        Dim UsaInovarSAGE As Boolean = FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola)
        Dim ModoPag As String = CStr(CmbModoPag.SelectedValue)

        If UsaInovarSIGE OrElse UsaInovarSAGE Then
            Dim ModoPagamento = ListaModosPagamento.Find(Function(p) p.CodMov = ModoPag)
            If ModoPagamento IsNot Nothing AndAlso ModoPagamento.Tipo = 1 Then
                pnlCheque.Visible = True
                If UsaInovarSAGE Then
                    lblBancoCheque.Visible = True
                    txtBancoCheque.Visible = True
                End If
            Else
                ' Without either integration the cheque panel keeps its current visibility.
                pnlCheque.Visible = False
            End If
        End If


        If Not _temAcessoContasCaixa Then
            CmbConta.Visible = False
            Exit Sub
        End If

        Dim TipoDoc As String = CStr(cmbTipoDoc.SelectedValue)
        Dim ConfTipoDoc = DadosAcesso.TipoDocs.Find(Function(f) f.CodTipoDoc = TipoDoc)
        ' An unknown document type leaves the account combo as it was.
        If ConfTipoDoc Is Nothing Then Exit Sub

        Dim MovimentoBancConta As ExternalServices.Domain.MovimentoBancConta
        If _ConfGeral.MovsBanc IsNot Nothing AndAlso _ConfGeral.MovsBanc.Count > 0 Then
            MovimentoBancConta = _ConfGeral.MovsBanc.Find(Function(m) m.CodMov = ModoPag)
            If MovimentoBancConta IsNot Nothing Then
                CmbConta.SelectedValue = MovimentoBancConta.ContaBanc
            Else
                CmbConta.SelectedItem = Nothing
            End If
        End If

        If Angola OrElse _IxbeTor Then
            If Not ModoPagContaCaixa.Contains(ModoPag) Then
                CmbConta.Visible = False
                CmbConta.SelectedItem = Nothing
                Exit Sub
            End If
        End If


        If _temAcessoContasCaixa Then
            If ConfTipoDoc.TipoIdent.IsIn(ExternalServices.TipoDoc.FP) Then
                If UsaInovarSIGE Then
                    ' Under this integration the account shows for FP only when the mode
                    ' preselected one.
                    CmbConta.Visible = CmbConta.SelectedItem IsNot Nothing
                Else
                    CmbConta.Visible = True
                End If

            ElseIf ConfTipoDoc.TipoIdent = ExternalServices.TipoDoc.RG Then

                If ApplicationHelper.MostraContaPagamentoCliente(SessionHelper.NIFEscola) Then
                    CmbConta.Visible = True
                Else
                    CmbConta.Visible = False
                    CmbConta.SelectedItem = Nothing
                End If
            Else
                CmbConta.Visible = False
                CmbConta.SelectedItem = Nothing
            End If
        Else
            CmbConta.Visible = False
            CmbConta.SelectedItem = Nothing
        End If



    End Sub

    ''' <summary>
    ''' Runs on save after the cheque checks. Without cash-account access it passes. An unknown type
    ''' fails silently, the NIF-specific rule may fail, and account modes on FP types need an
    ''' account.
    ''' </summary>
    Private Function VerificaModoPagContaBancaria() As Boolean

        If Not _temAcessoContasCaixa Then Return True

        Dim ModoPag As String = CType(CmbModoPag.SelectedValue, String)
        Dim TipoDoc As String = CType(cmbTipoDoc.SelectedValue, String)
        Dim ConfTipoDoc = DadosAcesso.TipoDocs.Find(Function(f) f.CodTipoDoc = TipoDoc)
        If ConfTipoDoc Is Nothing Then Return False

        If Not ApplicationHelper.ValidaContaBancariaPreenchida(SessionHelper.NIFEscola, ModoPag, CmbConta.Visible, CmbConta.SelectedItem IsNot Nothing) Then
            Return False
        End If
        If ModoPagContaCaixa.Contains(ModoPag) And ConfTipoDoc.TipoIdent.IsIn(ExternalServices.TipoDoc.FP) Then
            If CmbConta.SelectedItem Is Nothing Then
                MyMsg.W("Indique a conta bancária")
                Return False
            End If
        End If
        Return True

    End Function

    ''' <summary>
    ''' Returns per-document descriptions for the NIF only when LPendendes holds an FR type,
    ''' otherwise an empty dictionary, so LPendendes must be loaded first.
    ''' </summary>
    Private Function GetDcIdDocDescricaoLinhasPendendentes(Nif As String) As Dictionary(Of String, String)
        Dim TiposDocRec = DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = ExternalServices.TipoDoc.FR).Select(Function(x) x.CodTipoDoc).ToList
        Dim TemFaturasRecibo = LPendendes.Exists(Function(x) TiposDocRec.Contains(x.TipoDoc))
        Dim DcIddocDescricaoLinhas As New Dictionary(Of String, String)
        If TemFaturasRecibo Then
            Dim FaturacaoService As New FaturacaoService
            DcIddocDescricaoLinhas = FaturacaoService.GetDcIdDocDescricaoLinhasPendendentes(ApplicationHelper.GetCnnStrIdent, Nif)
        End If
        Return DcIddocDescricaoLinhas

    End Function


    ''' <summary>
    ''' Always refetches the client's pending documents and resets each ValorAPagar to Pendente,
    ''' discarding edits that Preenche would keep. Documents paid by DD or already in a collection
    ''' are flagged "Sim" with no edit image. Descriptions are shown only for FR types, and repeated
    ''' Documento keys appear once.
    ''' </summary>
    Private Sub PreencheGrid()
        If DeixaEditarValorPendente Then
            dgImgEditar.Image = StylerInit.ImgEditCellDG
        End If

        If CmbCliente.SelectedItem Is Nothing Then Exit Sub
        Dim Nif As String = CStr(CmbCliente.SelectedValue)
        Dim WSFat As New WsFaturacaoClientes(DadosAcesso)
        Dim MsgO As String = ""
        LPendendes = WSFat.GetPendentesCliente(Nif, "", MsgO)
        Dim DcIddocDescricaoLinhas As Dictionary(Of String, String) = GetDcIdDocDescricaoLinhasPendendentes(Nif)
        Dim LDatas = LPendendes
        Dim Image1 As AssemblyResourceHandle = MyResources.GetIcon(MyResourcesIcons.lapis)
        DGPendentes.Rows.Clear()
        Dim DcDocs As New Dictionary(Of String, String)
        Dim TiposDocRec As List(Of String) = DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = ExternalServices.TipoDoc.FR).Select(Function(x) x.CodTipoDoc).ToList

        CheckCarregamentoDocsInDD()
        For Each f In LDatas


            Dim Key As String = f.Documento
            If Not DcDocs.ContainsKey(Key) Then
                Dim fila As Integer
                Dim MsgAnexa As String = ""
                If TiposDocRec.Contains(f.TipoDoc) Then
                    MsgAnexa = MilaLia.Core.Extensions.Collections.Dictionaries.Try(DcIddocDescricaoLinhas, f.IdDoc, "")
                End If

                If f.ModoPag = "DD" OrElse _hDocsDebitoDireto.Contains(f.IdDoc) Then
                    fila = DGPendentes.Rows.Add(False, f.DataDocStr, f.Documento, f.Total.ToString("F"),
                                            f.Pendente.ToString("F"), f.Nif,
                                            f.Pendente.ToString("F"), "Sim", MsgAnexa, f.Incobravel, Nothing)
                    DGPendentes.Rows(fila).Cells(dgImgEditar.Index).ReadOnly = True
                Else
                    fila = DGPendentes.Rows.Add(False, f.DataDocStr, f.Documento, f.Total.ToString("F"),
                                            f.Pendente.ToString("F"), f.Nif,
                                            f.Pendente.ToString("F"), "", MsgAnexa, f.Incobravel, Image1)
                    DGPendentes.Rows(fila).Cells(dgImgEditar.Index).ReadOnly = False


                End If
                ' The object is shared with the row tag, so this reset is what the totals and
                ' CriarRecibo later read.
                f.ValorAPagar = f.Pendente

                Dim DgLinha As DataGridViewRow = DGPendentes.Rows(fila)
                DgLinha.Tag = f
                DgLinha.Cells(dgchkIncobravel.Index).ToolTipText = "Marcar/Desmarcar como incobrável"

                If f.Incobravel Then
                    DgLinha.Cells(dgChkRegularizar.Index).ReadOnly = True
                    DgLinha.Cells(dgImgEditar.Index).ReadOnly = True
                    DgLinha.Cells(dgImgEditar.Index).Value = Nothing
                    DgLinha.DefaultCellStyle.ForeColor = Color.Red
                End If
                DgLinha.Tag = f
                DcDocs.Add(f.Documento, f.Documento)
            End If
        Next

        If DGPendentes.Rows.Count = 0 Then
            BtGravar.Enabled = False
        Else
            BtGravar.Enabled = True
        End If
        CalculaTotalARegularizar()

    End Sub

    ''' <summary>
    ''' Needs a client from DcNifs. The new pending document is created for that client on this
    ''' agenda, then Refresca reloads the grid.
    ''' </summary>
    Private Sub btNovoPendente_Click(sender As Object, e As System.EventArgs) Handles btNovoPendente.Click
        If CmbCliente.SelectedItem Is Nothing Then
            MyMsg.W("Indique o cliente")
            Exit Sub
        End If

        Dim Nif As String = CStr(CmbCliente.SelectedValue)
        If Not DcNifs.ContainsKey(Nif) Then Exit Sub
        Dim dados As ExternalServices.Domain.DadosCliente = DcNifs(Nif)
        Dim frm As New JNovoPendente
        frm.PopulateForm(DadosAcesso, Agenda, dados.Nome, Nif, dados.CodEntidade)
        AddHandler frm.GravouPendentes, AddressOf Refresca
        frm.ShowDialog()


    End Sub

    ''' <summary>
    ''' Reloads the grid from the service so the new pending document appears.
    ''' </summary>
    Private Sub Refresca()
        ApiAgenda.GetAgenda(Agenda.ID)
        PreencheGrid()
    End Sub


    ''' <summary>
    ''' Lists the series of the selected type and selects the default series the service returns. It
    ''' replaces DadosAcesso with a fresh copy of access record 1, then shows the invalid-series
    ''' panel without a popup.
    ''' </summary>
    Private Sub PreencheComboSerie()
        Dim Servico As New API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        Dim TipoDoc As String = CType(cmbTipoDoc.SelectedValue, String)

        Dim series As List(Of ExternalServices.Domain.SeriesDocs) = ApplicationHelper.GetSeriesRecibo(TipoDoc)


        Dim dt As New DataTable()
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()

        For Each ser In series
            dt.Rows.Add(ser.Serie, ser.Serie & " - " & ser.DescricaoSerie)
        Next
        dt.AcceptChanges()
        Me.cbSerie.DataSource = dt
        Me.cbSerie.DisplayMember = "Descricao"
        Me.cbSerie.ValueMember = "ID"


        Dim Svc As New FaturacaoService
        DadosAcesso = Servico.Get(1)
        Dim serie As String = Svc.GetSeriePorDefeito(DadosAcesso, TipoDoc)
        cbSerie.SelectedValue = serie
        pnlSeriesInvalidas.Visible = Not SeriesValidas(False)

    End Sub

    Private Sub Label5_Click(sender As Object, e As System.EventArgs) Handles Label5.Click

    End Sub

    ''' <summary>
    ''' Only user changes count. The modes are filtered again for the new type, the series reloaded
    ''' and the default mode picked.
    ''' </summary>
    Private Sub cmbTipoDoc_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles cmbTipoDoc.SelectedValueChanged
        If Not cmbTipoDoc.Focused Then Exit Sub
        Dim ModosFiltrado = FiltraModosPag()
        PreencheComboModoPagamento(ModosFiltrado)
        PreencheComboSerie()
        EscolheModo()
    End Sub

    ''' <summary>
    ''' Starts from the modes that match the type's nature. In Angola, FP and RG types instead get
    ''' the modes whose codes are in ModoPagContaCaixa, taken from the full list, for example MB and
    ''' RPT.
    ''' </summary>
    Private Function FiltraModosPag() As List(Of ExternalServices.Domain.ModosPagamento)

        Dim LimodosFiltrados = ApplicationHelper.FiltraModosPorNatureza(ListaModosPagamento, CStr(cmbTipoDoc.SelectedValue), DadosAcesso)

        Dim TipoDocCod As String = CStr(cmbTipoDoc.SelectedValue)
        Dim ConfTipoDoc = DadosAcesso.TipoDocs.Find(Function(f) f.CodTipoDoc = TipoDocCod)

        If Angola Then
            If ConfTipoDoc Is Nothing Then Return LimodosFiltrados

            If ConfTipoDoc.TipoIdent.IsIn(ExternalServices.TipoDoc.FP, ExternalServices.TipoDoc.RG) Then
                LimodosFiltrados = ListaModosPagamento.FindAll(Function(x) ModoPagContaCaixa.Contains(x.CodMov))
            Else
            End If
        End If

        Return LimodosFiltrados
    End Function

    ''' <summary>
    ''' ConfigurouSeries reloads the series combo once the type configuration is saved.
    ''' </summary>
    Private Sub btConfigurarSeries_Click(sender As Object, e As System.EventArgs) Handles btConfigurarSeries.Click
        Dim frm As New JConfigurarTipoDocs
        AddHandler frm.ConfigurouSeries, AddressOf ConfigurouSeries
        frm.PopulateForm()
        frm.ShowDialog()
    End Sub

    Private Sub ConfigurouSeries()
        PreencheComboSerie()
    End Sub

    ''' <summary>
    ''' A zero excess passes. Otherwise a RAD type must be configured, and the series chosen for the
    ''' receipt must also be a RAD series whose date range covers the document date. For example, a
    ''' series valid only for receipts is refused.
    ''' </summary>
    Private Function ValidaDadosReciboAdiantamento(valorExcesso As Double, tipoDoc As String) As Boolean

        If valorExcesso = 0.0 Then Return True

        Dim DadosErroMsg As String = "Foram encontrados erros para gerar um recibo de adiantamento de acordo com o valor em excesso de " & valorExcesso & "."

        If String.IsNullOrEmpty(tipoDoc) Then
            MyMsg.W(DadosErroMsg & vbNewLine & "Não está configurado o tipo de recibo de adiantamento")
            Return False
        End If

        Dim series = ApplicationHelper.GetSeriesRecibo(tipoDoc)
        Dim serie As String = CStr(cbSerie.SelectedValue)
        Dim serieObj = series.Find(Function(x) x.Serie = serie)
        If serieObj Is Nothing Then
            MyMsg.W(DadosErroMsg & vbNewLine & "A série '" & serie & "' não é válida para o tipo de documento " & tipoDoc)
            Return False
        End If

        ' Validar datas
        Dim data = Me.DpDataDoc.Value.Date
        If Not (data >= serieObj.DataInicial AndAlso data <= serieObj.DataFinal) Then
            MyMsg.W(DadosErroMsg & vbNewLine & "A série '" & serie & "' não é válida para o tipo de documento " & tipoDoc)
            Return False
        End If

        Return True
    End Function

    Private Sub cbSerie_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles cbSerie.SelectedValueChanged
        If Not cbSerie.Focused Then Exit Sub
        pnlSeriesInvalidas.Visible = Not SeriesValidas(False)
    End Sub

    ''' <summary>
    ''' Checks raw advance access, not _usaAdiantamentos, so the excess is shown even when the NIF
    ''' overrides turn advances off.
    ''' </summary>
    Private Sub txtValorEntregue_TextChanged(sender As Object, e As System.EventArgs) Handles txtValorEntregue.TextChanged
        If Not ApplicationHelper.TemAcessoAdiantamentos(SessionHelper.NIFEscola, DadosAcesso) Then
            txtExcesso.Text = ""
        Else
            CalculaValorEmExcesso()
        End If
    End Sub

    ''' <summary>
    ''' Compares the amount entered with the selected total. With 100.00 selected, typing 120 gives
    ''' "120.00" and an excess of 20.00; typing 80 is raised to 100.00 with excess 0. Writing
    ''' txtValorEntregue fires this handler again, which finds the same formatted text and settles.
    ''' </summary>
    Private Function CalculaValorEmExcesso() As Double

        _ValorExcesso = 0.0
        If Not ApplicationHelper.TemAcessoAdiantamentos(SessionHelper.NIFEscola, DadosAcesso) Then
            txtExcesso.Text = ""
            Return 0.0
        End If

        Dim NumCasasDecimais As Integer = ApplicationHelper.DaNumCasasDecimaisArredProdutos(SessionHelper.NIFEscola)

        Dim LinhasSeleccionadas = GetLinhasSelecionadas()
        ' Each row is rounded to the product decimal places before summing, matching
        ' CalculaTotalARegularizar.
        Dim SomaSelecionado = LinhasSeleccionadas.Sum(Function(x) Utils.Arredonda(x.ValorARegularizar, NumCasasDecimais))

        Dim ValorLinhasArred = Utils.Arredonda(SomaSelecionado, 2)
        Dim deuValor As Double = SomaSelecionado

        If IsNumeric(txtValorEntregue.Text) Then
            deuValor = CDbl(txtValorEntregue.Text)
            txtValorEntregue.Text = deuValor.ToString("0.00")
        End If

        If Utils.Arredonda(deuValor, 2) < Utils.Arredonda(SomaSelecionado, 2) Then
            deuValor = SomaSelecionado
            txtValorEntregue.Text = SomaSelecionado.ToString("0.00")
        End If

        Dim CalculaExcesso As Double = Utils.Arredonda(CDbl(txtValorEntregue.Text) - ValorLinhasArred, 2)
        _ValorExcesso = Utils.Arredonda(deuValor - SomaSelecionado, NumCasasDecimais)
        ' Any result at or below zero after two-place rounding becomes zero, so the excess is
        ' never negative.
        If CalculaExcesso <= 0 Then
            _ValorExcesso = 0
        End If

        txtExcesso.Text = _ValorExcesso.ToString("0.00")


        Return _ValorExcesso
    End Function

    ''' <summary>
    ''' Ticked rows that are not uncollectible, in grid order.
    ''' </summary>
    Private Function GetLinhasSelecionadas() As List(Of ExternalServices.Domain.DocumentosPendentes)
        Dim RetPen As New List(Of ExternalServices.Domain.DocumentosPendentes)
        Dim LinhasGrid As Integer = DGPendentes.Rows.Count - 1
        For m = 0 To LinhasGrid
            Dim Linha As DataGridViewRow = DGPendentes.Rows(m)
            If CBool(Linha.Cells(dgchkIncobravel.Index).Value) Then Continue For
            If CBool(Linha.Cells(dgChkRegularizar.Index).Value) Then
                Dim PDados As ExternalServices.Domain.DocumentosPendentes = TryCast(Linha.Tag, ExternalServices.Domain.DocumentosPendentes)
                RetPen.Add(PDados)
            End If
        Next
        Return RetPen

    End Function

    ''' <summary>
    ''' The new-mode editor starts from an empty mode; GravouModoPagamento reloads the list once it
    ''' is saved.
    ''' </summary>
    Private Sub btAdicionarModo_Click(sender As Object, e As System.EventArgs) Handles btAdicionarModo.Click
        Dim Frm As New JEditarModoPagamento
        Dim ModoPag As New ExternalServices.Domain.ModosPagamento("", "", "")
        Frm.PopulateForm(ModoPag)
        AddHandler Frm.GravouDados, AddressOf GravouModoPagamento
        Frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Refills the combo with the nature filter only, without the Angola restriction that
    ''' FiltraModosPag applies.
    ''' </summary>
    Private Sub GravouModoPagamento(Dados As ExternalServices.Domain.ModosPagamento)
        CarregaModosPagamento()
        Dim ModosFiltrado = ApplicationHelper.FiltraModosPorNatureza(ListaModosPagamento, CStr(cmbTipoDoc.SelectedValue), DadosAcesso)
        PreencheComboModoPagamento(ModosFiltrado)
    End Sub

#Region "Variáveis"

    ''' <summary>
    ''' Signatures of the ErroConcurrencial and GravouDados events raised by CriarRecibo and Fechar.
    ''' </summary>
    Public Delegate Sub ErroConcurrencialEventHandler()
    Public Delegate Sub GravouDadosEventHandler(LstResul As List(Of ResultadosFaturacao))
    Public Delegate Sub GravouReciboEventHandler()

#End Region

#Region "Recebimentos Adiantamentos"

    ''' <summary>
    ''' Returns an empty string on success or an error text. It checks the client, the
    ''' _usaAdiantamentos field rather than the temAcessoAdiantamentos argument, and the type. It
    ''' then creates a one-line treasury document for the total, stores it as a pending
    ''' current-account document tied to this agenda, logs it and adds a result entry. Exceptions
    ''' come back as their text.
    ''' </summary>
    Private Function CriaDocumentoReciboAdiantamento(cliente As DadosCliente, dataDocumento As Date, tipoDocumento As String, serie As String, total As Double, modoPag As String, codIva As String, idUtilizador As String, temAcessoAdiantamentos As Boolean, utilizador As String, contaBancaria As String, idBanco As String) As String

        Dim msg As String = ""
        If cliente Is Nothing Then
            msg = "O Cliente não está definido"
            Return msg
        End If

        If Not _usaAdiantamentos Then
            msg = "Não tem permissões para fazer adiantamentos"
            Return msg
        End If

        If String.IsNullOrEmpty(tipoDocumento) Then
            msg = "Não está configurado o tipo de recibo de adiantamento"
            Return msg
        End If

        'Criar documento de Adiantamento
        Dim svDocsCC As New DocumentosPendentesCCService
        Dim LOG As New Faturacao.Logs.LogsService

        Try

            'Constituir as linhas do documento
            Dim listaLinhas As New List(Of LinhasDocumento)
            Dim lin = New LinhasDocumento("", "Adiantamento no valor " & total.ToString("0.00"), total, 0, 0, 1, True, total)
            lin.CodigoIva = codIva
            listaLinhas.Add(lin)

            'Criar o objeto PW
            Dim dadosPW As New Documento(cliente, listaLinhas)
            dadosPW.TipoDocumento = tipoDocumento
            ' A new GUID is stored with the pending current-account record.
            dadosPW.DocGuid = Guid.NewGuid().ToString()
            ' The fiscal year comes from the agenda's school year, not from the document date.
            dadosPW.AnoEconomico = Agenda.AnoLetivo.ToString
            dadosPW.DataDoc = dataDocumento

            'Contrui a chamada aos webservices
            Dim svDocsWs As New WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(DadosAcesso)

            dadosPW.ModoPag = modoPag
            dadosPW.ContaBanc = contaBancaria
            dadosPW.IdBanco = idBanco
            dadosPW.Serie = serie

            'Gera o documento de abono nas contas correntes
            Dim msgErro As String = ""

            'Trazer o Abono para as contas correntes
            Dim dadosDocGerado = svDocsWs.CriaDocumentoTesouraria(dadosPW, msgErro)
            ' On failure the result is recorded as failed, and the service message is returned
            ' when one was given.
            If dadosDocGerado Is Nothing Then
                ListaResultados.Add(New ResultadosFaturacao("", "", False, msgErro, cliente.Nome, cliente.Nif, "", "", "", 0, "", cliente.Nif, "", 0))
                If msgErro IsNot Nothing Then msg = msgErro
                Return msg
            End If

            'Gravar Documento na ABONOS_TESOURARIA 
            Dim objDoc As New DocumentoPendenteCC(0, dadosDocGerado.IDdoc, dadosDocGerado.Cliente.CodEntidade, cliente.Nome,
                                                  cliente.Nif, dadosDocGerado.TipoDocumento, dadosDocGerado.TipoDocExterno,
                                                  dadosDocGerado.Serie, dadosDocGerado.Numero, dadosDocGerado.DataDoc,
                                                  dadosDocGerado.DataVencimento, dadosDocGerado.TotalDocumento, dadosDocGerado.Anulado, dadosDocGerado.CAE,
                                                  dadosPW.DocGuid, dadosDocGerado.ModoPag, dadosDocGerado.CondicoesPag, dadosDocGerado.DataGravacao,
                                                  dadosDocGerado.DataAtualizacao, Agenda.ID)

            svDocsCC.SaveDocumento(objDoc, utilizador)

            ' The generated ID, number, series and external type are copied back so the log entry
            ' describes the created document.
            dadosPW.IDdoc = dadosDocGerado.IDdoc
            dadosPW.Numero = dadosDocGerado.Numero
            dadosPW.Serie = dadosDocGerado.Serie
            dadosPW.TipoDocumento = dadosDocGerado.TipoDocExterno

            LOG.GravaLogDocumento(dadosPW, idUtilizador, "JRecebimento ()=> CriaReciboAdiantamento", utilizador, DadosAcesso)

            ' The total is reported as an absolute value, so a negative treasury amount shows as
            ' positive.
            ListaResultados.Add(New ResultadosFaturacao("", "", True, msgErro, cliente.Nome, cliente.Nif, objDoc.GetDescricaoDoc,
                                                    dadosDocGerado.IDdoc, dadosDocGerado.TipoDocumento, dadosDocGerado.Numero, dadosDocGerado.Serie,
                                                    dadosDocGerado.Cliente.CodEntidade, dadosDocGerado.TipoDocExterno, Math.Abs(dadosDocGerado.TotalDocumento)))

        Catch ex As Exception

            ' The full exception text becomes the return value, which Executar treats as an error
            ' that stops its loop.
            msg = ex.ToString()
        Finally

        End Try

        Return msg
    End Function


#End Region

End Class
