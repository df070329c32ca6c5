' Builds and confirms a batch of sales documents and credit notes from agenda lines before they
' are issued. PopulateForm receives agenda lines, students, agendas and optional credit notes,
' loads the service access data, lookup dictionaries and combos, then MostraResultados turns the
' agendas into Documento objects held in ListaDocs and shows them in two grids. Combo and checkbox
' handlers rewrite the type, series, payment mode and dates of those shared objects and redraw the
' grids. BtFaturar_Click runs the validations and stamps the final fields through
' AtualizaCamposDocumento; once the user confirms, Faturar saves the clients, drops unticked
' credit notes, closes the form and hands ListaDocs to ConfirmarFaturarDocs. A direct-debit path
' checks bank accounts, collection dates and a preview SEPA XML, and removes failing DD documents
' from the batch.
Option Explicit On
Imports Gizmox.WebGUI.Forms
Imports Faturacao.DBASE
Imports MilaLia.Core.Web
Imports Faturacao.Web.Utilidades
Imports Faturacao.Componentes
Imports Faturacao.API
Imports Faturacao.API.V2
Imports Faturacao.Common
Imports Faturacao.Middleware
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.Infrastructure.ExternalServices
Imports Faturacao.Web.Implementacoes
Imports Faturacao.Services
Imports Evnelia
Imports MilaLia.Reporting
Imports System.Configuration
Imports System.Text
Imports Faturacao.API.V1
Imports Faturacao.DBASE.Services
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Utils
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports MilaLia.Core
Imports MilaLia.Core.Extensions.Collections
Imports Faturacao.ExternalServices.WebServiceFaturacao.Clientes
Imports MilaLia.Core.Extensions

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class JDadosFaturar
    Inherits MilaLia.Core.Web.FormBase

    ''' <summary>
    ''' Designer disposal: the components container is disposed only when disposing is True, then
    ''' the base form finishes its own cleanup.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Shown only when SessionHelper.TipoUtilizadorInovar is true or the school NIF is from
    ''' Mozambique; AtualizaDataPorHoraMinutos applies mskHora only while this box is both ticked
    ''' and visible.
    ''' </summary>
    Friend WithEvents chkDefinirHora As Gizmox.WebGUI.Forms.CheckBox
    ''' <summary>
    ''' Its initial state comes from DadosAcesso.GeraCobrancaDD. It gates the DD remittance checks,
    ''' locks DpDataDoc in Preenche, and its value travels with the documents in
    ''' ConfirmarFaturarDocs.
    ''' </summary>
    Friend WithEvents chkGerarCobrancaDD As Gizmox.WebGUI.Forms.CheckBox

    ''' <summary>
    ''' Working batch shared by every method, with invoices and credit notes side by side, told
    ''' apart by DadosAcesso.GetTiposDocsNotaCredito. CarregaDados rebuilds it and the handlers
    ''' change it in place; grid rows hold the same instances in their Tag.
    ''' </summary>
    Private ListaDocs As List(Of Faturacao.ExternalServices.Domain.Documento)
    ''' <summary>
    ''' Service access configuration (document types, defaults, NIF), loaded in PopulateForm and
    ''' replaced again each time PreencheComboSerie runs.
    ''' </summary>
    Private DadosAcesso As AcessoServico

    ''' <summary>
    ''' Raised once by Faturar, after the form is closed, with the final ListaDocs and the DD
    ''' collection flag.
    ''' </summary>
    Public Event ConfirmarFaturarDocs As ConfirmarFaturarDocsEventHandler

    ''' <summary>
    ''' Agenda id to its agenda lines; CarregaDados generates documents from each entry.
    ''' </summary>
    Private DcLinhasAgendas As Dictionary(Of Integer, List(Of Faturacao.DBASE.Models.Agenda.LinhaAgenda))
    ''' <summary>
    ''' Agenda id to student data. Agendas without an entry here produce no documents, and
    ''' AtribuirCDUs reads year and class from it through RefIdAgenda.
    ''' </summary>
    Private DcAgendaAluno As Dictionary(Of Integer, DadosAluno)
    ''' <summary>
    ''' Responsible id, matched against RefIdResponsavel, to responsible data; used for the DD
    ''' decision, the NIF exemption by country and CDU_ENTFINANCEIRA. It starts as an empty
    ''' dictionary, and AtribuirCDUs exits while it has no entries.
    ''' </summary>
    Private DcResponsaveis As Dictionary(Of Integer, Responsavel) = New Dictionary(Of Integer, Responsavel)
    ''' <summary>
    ''' Product lookup passed to the document generators.
    ''' </summary>
    Private DcProdutos As Dictionary(Of Integer, Artigos)
    Private ApiAgenda As Faturacao.DBASE.Services.Agendas.AgendaService
    Private dirtyWarning As WarningOnDirty = New WarningOnDirty()
    ''' <summary>
    ''' Agenda id to the year passed to the document generators.
    ''' </summary>
    Private DcIdAgendaAno As New Dictionary(Of Integer, Integer)
    ''' <summary>
    ''' NIFs with active mandates from GetDcNifsAtivos; a document becomes DD only when its client
    ''' NIF or NifResponsavel is a key here.
    ''' </summary>
    Private DcNifsMandatos As New Dictionary(Of String, Mandatos)
    Private APIMandatos As Faturacao.API.V2.MandatosCliente
    Private FatServ As New Faturacao.Services.FaturacaoService

    ''' <summary>
    ''' Agendas received by PopulateForm, used to generate credit notes when the caller supplied
    ''' none.
    ''' </summary>
    Private LstAgendas As New List(Of Faturacao.DBASE.Models.Agenda.Agenda)

    ''' <summary>
    ''' Last issued date per series, for the selected type and for credit notes; filled by
    ''' BuscaDataUltimoDoc.
    ''' </summary>
    Private LstDataUltimoDocFac As New List(Of Faturacao.ExternalServices.Domain.DataUltimoDocumento)
    Private LstDataUltimoDocNC As New List(Of Faturacao.ExternalServices.Domain.DataUltimoDocumento)

    ''' <summary>
    ''' Set in PopulateForm from the school NIF; selects the Angola branches of EscolheModo and
    ''' AtualizaCamposDocumento.
    ''' </summary>
    Private Angola As Boolean = False

    Private _LstErrosSeries As New List(Of String)
    ''' <summary>
    ''' Credit notes supplied by the caller, or generated once in CarregaDados. They are kept
    ''' between reloads, so later calls to MostraResultados add these same objects back instead of
    ''' generating new ones.
    ''' </summary>
    Private _LstNotasCreditoProcessar As List(Of Faturacao.ExternalServices.Domain.Documento)
    ''' <summary>
    ''' Cache of every configured series. ConfigurouSeries sets it to Nothing so the next
    ''' PreencheComboSerie reads it again. SugereCAE searches it, so it must be filled before any
    ''' CAE suggestion runs.
    ''' </summary>
    Private _LstSeries As List(Of Faturacao.ExternalServices.Domain.SeriesDocs)
    ''' <summary>
    ''' Payment modes that, for an Angola NIF, keep the bank account panel open and let the account
    ''' be copied to the documents.
    ''' </summary>
    Private _modoPagContaCaixaTalatona As New List(Of String)({"MB", "RPT"})
    ''' <summary>
    ''' General configuration: default payment mode and the MovsBanc mapping from document type to
    ''' bank account.
    ''' </summary>
    Private _confGeral As Faturacao.ExternalServices.Domain.ConfiguracoesGerais
    ''' <summary>
    ''' Read once at the start of PopulateForm; outside Angola, AtualizaCamposDocumento copies the
    ''' chosen account only when this is true.
    ''' </summary>
    Private _temAcessoContasCaixa As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub


    ''' <summary>
    ''' The caller uses this entry point before showing the form. The order of steps matters:
    ''' DadosAcesso before the type and series combos, the series cache before CarregaCAES (whose
    ''' SugereCAE searches it), the lookup dictionaries before MostraResultados, and ListaDocs
    ''' before BuscaDataUltimoDoc.
    ''' </summary>
    Public Shadows Sub PopulateForm(DcIdAgendaLinhasAgendas As Dictionary(Of Integer, List(Of LinhaAgenda)),
                                    DcIdAgendaAluno As Dictionary(Of Integer, DadosAluno),
                                    LstAgendas As List(Of Agenda),
                                    LstNotasCreditoProcessar As List(Of Documento))

        _temAcessoContasCaixa = ApplicationHelper.TemAcessoContasCaixa(SessionHelper.NIFEscola)

        Me.LstAgendas = LstAgendas
        ' Warnings are switched off while the controls are filled programmatically, and are
        ' switched back on only after the account combo is loaded.
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)

        DcAgendaAluno = DcIdAgendaAluno
        DcLinhasAgendas = DcIdAgendaLinhasAgendas

        DadosAcesso = New AcessoAoServico(ApplicationHelper.GetCnnStrIdent).Get(1)
        ' With no stored record for id 1, an empty AcessoServico is used, so later member reads of
        ' DadosAcesso still find an object.
        If DadosAcesso Is Nothing Then DadosAcesso = New AcessoServico

        _LstNotasCreditoProcessar = LstNotasCreditoProcessar
        Angola = ApplicationHelper.IsNIFAngola(SessionHelper.NIFEscola)

        ' Zero days means the due date equals the document date until the user types another
        ' number (see CalculaDataVencimento).
        TxtDias.Text = "0"
        TxtDias.Validator = Utils.PositiveIntegerComVazios
        ' Must be loaded before PreencheComboModoPagamento, because EscolheModo reads
        ' ModoPagPorDefeito from it.
        _confGeral = (New ConfiguracoesGeraisService(ApplicationHelper.GetCnnStrIdent)).GetConfiguracoesGerais
        PreencheComboTipoDoc()
        PreencheComboSerie()
        Dim CnnStr As String = ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString
        Dim APIRespFin As New ResponsaveisFinanceiros(CnnStr)
        Dim APIProdutos As New ArtigosServicos(CnnStr)

        ApiAgenda = New AgendaService

        APIMandatos = New MandatosCliente(CnnStr)
        ' These lookups feed CarregaDados, which MostraResultados calls below, so they have to be
        ' loaded first.
        DcNifsMandatos = APIMandatos.GetDcNifsAtivos

        DcProdutos = APIProdutos.GetDcArtigos(False)
        DcResponsaveis = APIRespFin.GetDc

        DcIdAgendaAno = ApiAgenda.GetDcIdAgendaAno()

        ' The CAE combos are shown only when the service returns at least one code.
        CarregaCAES()
        AlteraNomesControlos()

        ' Builds ListaDocs and fills both grids; every step below that reads ListaDocs depends on
        ' this call.
        MostraResultados()

        ' Here it only sets the SEPA submission window tooltip; the returned message is discarded.
        CalculaPeriodoValidoEnvio()
        PreencheComboModoPagamento()

        If CmbTipoDoc.SelectedItem IsNot Nothing Then
            Dim tipoDoc As String = CmbTipoDoc.SelectedValue
            Dim temTipoDoc As Boolean = DadosAcesso.TipoDocs.Exists(Function(x) x.IsFactura(tipoDoc))
            Dim temTipoDocBanco As Boolean = DadosAcesso.TipoDocs.Exists(Function(x) x.IsBanco(tipoDoc))
            ' The payment panel shows when the selected type is an invoice type (IsFactura) or a
            ' bank type (IsBanco), the same as temTipoDoc OrElse temTipoDocBanco.
            PanelModoPag.Visible = If(temTipoDoc, True, temTipoDocBanco)
        End If

        PreencheComboContaBancaria()

        dirtyWarning.SetWarningsToEnableTo(True)

        If CmbTipoDoc.SelectedItem IsNot Nothing Then
            ' Reads ListaDocs, so it runs after MostraResultados.
            BuscaDataUltimoDoc(CmbTipoDoc.SelectedValue)
        End If


        If SessionHelper.TipoUtilizadorInovar OrElse ApplicationHelper.IsNIFMocambique(SessionHelper.NIFEscola) Then
            Me.chkDefinirHora.Visible = True
            ' Prefills the current time in 24-hour HH:mm form, for example 14:05.
            Me.mskHora.Text = DateTime.Now.ToString("HH:mm")
        End If
        ' Runs again now that ListaDocs exists, so an empty series can fall back to the first
        ' document's series.
        SugereCAE(cmbSerie.SelectedValue, CmbTipoDoc.SelectedValue)

        chkGerarCobrancaDD.Checked = DadosAcesso.GeraCobrancaDD
    End Sub

    ''' <summary>
    ''' Without cash-account access the account combo is left unbound. Each row's value is
    ''' ContaBancaria.GetId(DadosAcesso), which AtualizaCamposDocumento later splits back with
    ''' GetIdContaFromHash and GetIdBancoFromHash.
    ''' </summary>
    Private Sub PreencheComboContaBancaria()
        If Not ApplicationHelper.TemAcessoContasCaixa(SessionHelper.NIFEscola) Then Exit Sub
        Dim dt As New DataTable

        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()

        Dim Ws As New WsFaturacaoDocumentosV2(DadosAcesso)
        Dim LstContasBancarias As List(Of ExternalServices.Domain.ContasBancarias)
        Dim ErroObtemContas As String = ""

        LstContasBancarias = Ws.GetContasBancarias(ErroObtemContas)

        For Each ContaBancaria As ExternalServices.Domain.ContasBancarias In LstContasBancarias
            ' Display text joins account and description; for example, account 123 with
            ' description Main shows "123 - Main".
            dt.Rows.Add(ContaBancaria.GetId(DadosAcesso), String.Concat(ContaBancaria.Conta, " - ", ContaBancaria.Descr))
        Next
        dt.AcceptChanges()

        CmbConta.DataSource = dt
        CmbConta.DisplayMember = "Descricao"
        CmbConta.ValueMember = "ID"

        ' No account is preselected here; MudaVisibilidadeConta may pick one from MovsBanc.
        CmbConta.SelectedItem = Nothing

    End Sub

    Private Sub CarregaCAES()
        Dim Ws As New WsFaturacaoDocumentosV2(DadosAcesso)
        Dim ErroObtemCAES As String = ""

        Dim ListaCAES As List(Of String) = Ws.GetCAE(ErroObtemCAES)

        ' With an empty list both CAE combos stay hidden, and AtualizaCamposDocumento then sends
        ' empty CAE values, because it reads the combos only while they are visible.
        If ListaCAES.Count = 0 Then Exit Sub
        ' Removes repeated codes so each appears only once in the combos.
        ListaCAES = (From Cae In ListaCAES Distinct).ToList
        cmbCAE.Visible = True
        lblCae.Visible = True

        lblCAENC.Visible = True
        cmbCAENC.Visible = True


        Dim dt As New DataTable

        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()
        For Each cae In ListaCAES
            ' The code is both the value and the displayed text.
            dt.Rows.Add(cae, cae)
        Next
        dt.AcceptChanges()

        cmbCAE.DataSource = dt
        cmbCAE.DisplayMember = "Descricao"
        cmbCAE.ValueMember = "ID"

        ' The credit-note CAE combo binds the same DataTable as the invoice CAE combo.
        cmbCAENC.DataSource = dt
        cmbCAENC.DisplayMember = "Descricao"
        cmbCAENC.ValueMember = "ID"

        ' Applies the series' suggested CAE now that the combos hold data.
        SugereCAE(cmbSerie.SelectedValue, CmbTipoDoc.SelectedValue)
    End Sub

    ''' <summary>
    ''' Asks the service for the last issued document date for each distinct series in ListaDocs,
    ''' once for the selected type and once for credit-note series. A single result goes into the
    ''' label text. Zero or several results go into the label tooltip, and with several
    ''' ProcessaListaDataUltimoDoc also sets the label text to "...".
    ''' </summary>
    Private Sub BuscaDataUltimoDoc(tipoDoc As String)

        Dim Ws As New WsFaturacaoDocumentosV2(DadosAcesso)
        Dim ErroObtemData As String = ""
        Dim LstDocSerie As New List(Of DocSerie)

        ' Distinct series of the documents whose TipoDoc equals the chosen type; ListaDocs must
        ' already be built.
        Dim LstSeries As IEnumerable(Of String) = (From x In ListaDocs Where x.TipoDoc = tipoDoc Select x.Serie).Distinct

        For Each serie As String In LstSeries

            LstDocSerie.Add(New DocSerie With {.Serie = serie,
                  .TipoDoc = tipoDoc})
        Next

        Dim LstDocSerieNotaCredito As New List(Of DocSerie)
        Dim TiposDocsNotaCredito = DadosAcesso.GetTiposDocsNotaCredito
        Dim LstSeriesNC As IEnumerable(Of String) = (From x In ListaDocs Where TiposDocsNotaCredito.Contains(x.TipoDoc) Select x.Serie).Distinct

        For Each serie As String In LstSeriesNC

            LstDocSerieNotaCredito.Add(New DocSerie With {.Serie = serie,
                  .TipoDoc = tipoDoc})
        Next

        LstDataUltimoDocFac = Ws.DaUltimaDataDocumento(ErroObtemData, LstDocSerie, tipoDoc)
        LstDataUltimoDocNC = Ws.DaUltimaDataDocumento(ErroObtemData, LstDocSerieNotaCredito, tipoDoc)

        If LstDataUltimoDocFac.Count = 1 Then
            lblDataUltimoDoc.Text = ProcessaListaDataUltimoDoc(LstDataUltimoDocFac)
        Else
            ToolTip1.SetToolTip(lblDataUltimoDoc, ProcessaListaDataUltimoDoc(LstDataUltimoDocFac))
        End If
        If LstDataUltimoDocNC.Count = 1 Then
            lblDataDoUltimaNC.Text = ProcessaListaDataUltimoDoc(LstDataUltimoDocNC)
        Else
            ToolTip1.SetToolTip(lblDataDoUltimaNC, ProcessaListaDataUltimoDoc(LstDataUltimoDocNC))
        End If
    End Sub

    ''' <summary>
    ''' Formats last-document dates. With exactly one entry it returns its Data, or "Sem documentos
    ''' gerados" when that is blank. With several it returns one "Série: X, data: Y" line per entry.
    ''' With none it returns an empty string.
    ''' </summary>
    Private Function ProcessaListaDataUltimoDoc(lstDataUltimoDoc As List(Of DataUltimoDocumento)) As String

        Dim LstSeries As New StringBuilder
        Dim StrSerie As String = "Série: {0}, data: {1}"

        If lstDataUltimoDoc.Any AndAlso lstDataUltimoDoc.Count = 1 Then
            Return If(String.IsNullOrWhiteSpace(lstDataUltimoDoc.First.Data), "Sem documentos gerados", lstDataUltimoDoc.First.Data).ToString
        Else
            If lstDataUltimoDoc.Count > 1 Then
                ' Sets lblDataUltimoDoc even when the list passed in is the credit-note list.
                lblDataUltimoDoc.Text = "..."
                For Each data As DataUltimoDocumento In lstDataUltimoDoc
                    LstSeries.AppendLine(String.Format(StrSerie, data.Serie, data.Data))
                Next
            End If
            Return LstSeries.ToString
        End If

    End Function
    ''' <summary>
    ''' The NIF column header takes the entity label that GetTxtEntidade returns for the school NIF.
    ''' </summary>
    Private Sub AlteraNomesControlos()
        Dim haS = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
        Me.dgtNif.HeaderText = haS
    End Sub


    ''' <summary>
    ''' Rebuilds ListaDocs from scratch: documents for each agenda, then the credit notes, then the
    ''' DD payment flag, then shows or hides the credit-note tab and the observations field.
    ''' Document dates are set to now here; the real dates, due date and CAE are written later by
    ''' AtualizaCamposDocumento.
    ''' </summary>
    Private Sub CarregaDados()
        Dim Agrupa As Boolean = ChkAgrupar.Checked
        Dim TipoDoc As String = ""
        ' Stays empty when no type is selected, and the generators then receive an empty type.
        If CmbTipoDoc.SelectedItem IsNot Nothing Then TipoDoc = CmbTipoDoc.SelectedValue
        Dim UsaNumProcCodcliente As Boolean = False
        If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola) Then UsaNumProcCodcliente = True

        Dim IsAngola As Boolean = False
        If ApplicationHelper.IsNIFAngola(SessionHelper.NIFEscola) Then IsAngola = True

        ListaDocs = New List(Of Documento)

        Dim TiposDocsNotaCredito = DadosAcesso.GetTiposDocsNotaCredito
        Dim FatService As New FaturacaoService

        Dim LstIdAgenda As New List(Of Integer)
        ' Agendas that have lines but no student data in DcAgendaAluno are skipped and produce no
        ' documents.
        For Each linha In DcLinhasAgendas
            Dim IdAgenda As Integer = linha.Key
            LstIdAgenda.Add(IdAgenda)
            Dim LstLinhasAgenda As List(Of LinhaAgenda) = linha.Value
            Dim Mensagem As String = ""
            Dim ano As Integer = DcIdAgendaAno.Try(IdAgenda, 0)
            If DcAgendaAluno.ContainsKey(IdAgenda) Then
                Dim Aluno As DadosAluno = DcAgendaAluno.Item(IdAgenda)
                ' ChkAgrupar selects GeraListaDocumentosAgendaAgrupado instead of
                ' GeraListaDocumentosAgendaIndividual for each agenda; both receive the same
                ' arguments.
                If Agrupa Then
                    Dim FatDoc As List(Of Documento)

                    FatDoc = FatService.GeraListaDocumentosAgendaAgrupado(IdAgenda, ano, DadosAlunoUtils.
                        ConvertParaCliente(Aluno, SessionHelper.NIFEscola, DadosAcesso, Nothing), TipoDoc, Date.Now, Date.Now,
                                             DcProdutos, DcResponsaveis, LstLinhasAgenda, UsaNumProcCodcliente,
                                             ApplicationHelper.GetCnnStrIdent, IsAngola)
                    ListaDocs.AddRange(FatDoc)
                Else
                    Dim FatDoc As List(Of Documento) = FatService.GeraListaDocumentosAgendaIndividual(IdAgenda, ano, DadosAlunoUtils.
                        ConvertParaCliente(Aluno, SessionHelper.NIFEscola, DadosAcesso, Nothing), TipoDoc, Date.Now, Date.Now,
                                              DcProdutos, DcResponsaveis, LstLinhasAgenda,
                                                 UsaNumProcCodcliente, ApplicationHelper.GetCnnStrIdent, IsAngola)
                    ListaDocs.AddRange(FatDoc)
                End If
            End If
        Next

        ' Runs after the loop, so it regroups the documents of all agendas together, not one
        ' agenda at a time.
        If Agrupa AndAlso SessionHelper.NIFEscola = "600087611" Then
            'Aqui separar por cliente tipodoc e serie, /quando o nif é 600087611, adicionei esta nova regra/
            ListaDocs = FatService.AgrupaDocumentosPorClienteTipoSerie(ListaDocs)
        End If

        Dim tipoDocNc As String
        ' Credit notes are generated only when none were supplied or generated before, and only if
        ' a credit-note type is configured. The result is kept in the field, so ticking ChkAgrupar
        ' again reuses the same objects.
        If _LstNotasCreditoProcessar Is Nothing Then
            tipoDocNc = DadosAcesso.GetPrimeiroTipoDoc(ExternalServices.TipoDoc.NotaCredito)
            If Not String.IsNullOrEmpty(tipoDocNc) Then _LstNotasCreditoProcessar =
                (FatServ.GeraListaNotasDeCredito(DpDataNotaCredito.Value.Date,
                                                       LstAgendas, ApplicationHelper.GetCnnStrIdent,
                                                 ApplicationHelper.IsNIFMocambique(SessionHelper.NIFEscola),
                                                 tipoDocNc))
        End If

        ' Credit notes join the same list as the invoices; later filters on
        ' GetTiposDocsNotaCredito separate them.
        If _LstNotasCreditoProcessar IsNot Nothing Then ListaDocs.AddRange(_LstNotasCreditoProcessar)

        Dim TiposDocsFaturas = DadosAcesso.GetTiposDocsFaturas
        ' Resets ModoPag on every document, then marks DD when the client or responsible NIF has
        ' an active mandate, the selected type is an invoice type and the responsible is known.
        ' PagtmoDD unset or True gives DD; only an explicit False leaves the mode empty. Example:
        ' mandate on the client NIF, responsible found with PagtmoDD Nothing, type in
        ' GetTiposDocsFaturas gives "DD".
        For Each doc As Documento In ListaDocs
            doc.ModoPag = ""
            If (DcNifsMandatos.ContainsKey(doc.Cliente.Nif) OrElse DcNifsMandatos.ContainsKey(doc.NifResponsavel)) AndAlso _
                    TiposDocsFaturas.Contains(TipoDoc) Then
                If doc.RefIdResponsavel > 0 AndAlso DcResponsaveis.ContainsKey(doc.RefIdResponsavel) Then
                    Dim Responsavel As Responsavel = DcResponsaveis.Item(doc.RefIdResponsavel)
                    If Not Responsavel.PagtmoDD.HasValue Then
                        doc.ModoPag = "DD"
                    Else
                        If Responsavel.PagtmoDD.Value = True Then
                            doc.ModoPag = "DD"
                        End If
                    End If
                End If
            End If
        Next

        ' The credit-note tab is shown only when the list holds at least one document of a
        ' credit-note type.
        Dim TemNc As Boolean = ListaDocs.Exists(Function(x) TiposDocsNotaCredito.Contains(x.TipoDoc))
        If TemNc Then
            TabNotasCredito.Show()
        Else
            TabNotasCredito.Hide()
        End If

        ' MostraObservacoes also clears txtObs, so every reload discards observations already
        ' typed.
        If VerificaPodeMostrarCampoObs() Then
            MostraObservacoes(True)

        Else
            MostraObservacoes(False)
        End If

    End Sub
    ''' <summary>
    ''' Public refresh used by PopulateForm, ChkAgrupar and ConfigurouSeries. It rebuilds ListaDocs
    ''' and then redraws the grids; the order matters because Preenche reads ListaDocs.
    ''' </summary>
    Public Sub MostraResultados()
        CarregaDados()
        Preenche()
    End Sub

    ''' <summary>
    ''' Fills the payment modes from the service as "code - description" rows. DD is left out, so it
    ''' cannot be picked by hand and comes only from the mandate rules. EscolheModo then preselects
    ''' a mode.
    ''' </summary>
    Private Sub PreencheComboModoPagamento()
        Dim dt As New DataTable

        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()

        Dim Ws As New WsFaturacaoDocumentosV2(DadosAcesso)
        Dim LstModos As List(Of ModosPagamento)
        Dim ErroObtemModos As String = ""

        LstModos = Ws.GetModosPagamento(ErroObtemModos, False)

        LstModos.RemoveAll(Function(x) x.CodMov = "DD")

        For Each mod_pag As ModosPagamento In LstModos
            dt.Rows.Add(mod_pag.CodMov, String.Concat(mod_pag.CodMov, " - ", mod_pag.Desc))
        Next
        dt.AcceptChanges()

        cmbModoPag.DataSource = dt
        cmbModoPag.DisplayMember = "Descricao"
        cmbModoPag.ValueMember = "ID"

        EscolheModo()
    End Sub

    ''' <summary>
    ''' Preselects a payment mode for the chosen type, and does nothing when the type has no
    ''' ConfigTipoDoc. For Angola, REC gets NUM and every other type gets MB. Elsewhere it uses
    ''' ModoPagPorDefeito from the general configuration, or NUM when that is empty. The account
    ''' panel is then recalculated.
    ''' </summary>
    Private Sub EscolheModo()
        Dim TipoDocSel As String = CmbTipoDoc.SelectedValue
        Dim TipoDoc As ConfigTipoDoc = DadosAcesso.TipoDocs.Find(Function(x) x.Tipo = TipoDocSel)
        If TipoDoc Is Nothing Then Exit Sub

        If Angola Then
            If TipoDocSel = "REC" Then
                cmbModoPag.SelectedValue = "NUM"
            Else
                cmbModoPag.SelectedValue = "MB"
            End If
        Else
            If Not String.IsNullOrEmpty(_confGeral.ModoPagPorDefeito) Then
                cmbModoPag.SelectedValue = _confGeral.ModoPagPorDefeito
            Else
                cmbModoPag.SelectedValue = "NUM"
            End If
        End If
        MudaVisibilidadeConta()

    End Sub

    ''' <summary>
    ''' Redraws the invoices grid from the non-credit-note documents: one row each, with the sum of
    ''' its line values and the school's currency, plus the grand total. Each row's Tag keeps its
    ''' Documento. It also sets the DD-related controls, refills the credit-note grid and updates
    ''' the invalid-series panel.
    ''' </summary>
    Private Sub Preenche()
        DGResultados.Rows.Clear()
        Dim Index As Integer
        Dim Total As Double = 0
        Dim TemModoDD As Boolean = False
        Dim AnoActual = DateTime.Now.Year.ToString

        Dim TiposDocsNotaCredito = DadosAcesso.GetTiposDocsNotaCredito
        For Each doc As Documento In ListaDocs.FindAll(Function(x) Not TiposDocsNotaCredito.Contains(x.TipoDoc))
            ' Example: lines of 10.00 and 5.50 give 15.50 for the row and add 15.50 to the total.
            Dim Valor As Double = (From x In doc.LinhasDoc Select ValorLinha = x.Valor).Sum
            Total += Valor
            Dim ModoDD As String = ""
            If doc.ModoPag = "DD" Then
                ModoDD = "Sim"
                TemModoDD = True
            End If
            Dim linha_serie = doc.Serie
            Index = DGResultados.Rows.Add(doc.Cliente.Nome, doc.Cliente.Nif, ModoDD, linha_serie, Valor.ToString("0.00") + " " + ApplicationHelper.GetMoeda(SessionHelper.NIFEscola))

            DGResultados.Rows(Index).Tag = doc
            DGResultados.Rows(Index).Cells.Item(dgtEntidade.Index).ToolTipText = doc.Cliente.Nome
        Next
        TxtTotal.Text = Total.ToString("0.00") + " " + ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)

        ' With DD collection ticked, the document date is locked while any DD document is listed
        ' and unlocked once none remain; with it unticked, Enabled keeps its current state.
        If chkGerarCobrancaDD.Checked Then
            DpDataDoc.Enabled = Not TemModoDD
        End If

        If TemModoDD AndAlso chkGerarCobrancaDD.Checked Then
            ToolTip1.SetToolTip(Me.DpDataDoc, "Não pode alterar porque tem documentos para Débitos Diretos")
        Else
            ToolTip1.SetToolTip(Me.DpDataDoc, "")
        End If
        PreencheNC()
        Dim SeriesInvalidas As Boolean = SeriesValidas(False)
        pnlSeriesInvalidas.Visible = Not SeriesInvalidas

        ' The DD collection option is offered only while some listed document has ModoPag DD.
        chkGerarCobrancaDD.Visible = TemModoDD
    End Sub

    ''' <summary>
    ''' Refreshes the series combo for the selected type from the cached series list, and calls the
    ''' service only when the cache is empty. It also reloads DadosAcesso and clears the series and
    ''' both CAE selections, so the user or SugereCAE has to choose again.
    ''' </summary>
    Private Sub PreencheComboSerie()
        Dim FacSrv As New API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent)

        If _LstSeries Is Nothing Then
            _LstSeries = FacSrv.GetListaSeries
        End If

        Dim TipoDoc As String = CmbTipoDoc.SelectedValue
        Dim Series As List(Of SeriesDocs) = _LstSeries.FindAll(Function(x) x.TipoDoc = TipoDoc)

        Dim BSerie As New DataTable
        BSerie.Columns.Add("ID", GetType(String))
        BSerie.Columns.Add("Descricao", GetType(String))
        BSerie.AcceptChanges()

        For Each itm As SeriesDocs In Series
            ' Each row shows "series - description", for example "A - Main", with the series code
            ' as its value.
            BSerie.Rows.Add(itm.Serie, itm.Serie & " - " & itm.DescricaoSerie)
        Next
        BSerie.AcceptChanges()

        cmbSerie.DataSource = BSerie
        cmbSerie.DisplayMember = "Descricao"
        cmbSerie.ValueMember = "ID"

        Dim fs As New FaturacaoService

        ' Replaces DadosAcesso with a fresh read of record 1 each time the series combo is
        ' refilled.
        DadosAcesso = FacSrv.Get(1)

        cmbSerie.SelectedItem = Nothing
        cmbCAE.SelectedItem = Nothing
        cmbCAENC.SelectedItem = Nothing

        pnlSeriesInvalidas.Visible = Not SeriesValidas()


    End Sub

    'filtra as notas de crédito a partir da lista de docs
    Private Sub PreencheNC()
        ' Redraws the credit-note grid from documents whose TipoDocumento is a credit-note type,
        ' with every emit checkbox starting at the state of chkSelNC. It ends by recomputing the
        ' credit-note total, which also stamps EmitirNC on each Documento.
        Me.DGNotasCredito.Rows.Clear()

        Dim HashNC As HashSet(Of String) = DadosAcesso.GetTiposDocsNotaCredito
        Dim LNC As List(Of Documento) = ListaDocs.FindAll(Function(x) HashNC.Contains(x.TipoDocumento))

        For Each item As Documento In LNC
            ' The row shows the sum of the line values; the total below uses each document's
            ' TotalDocumento instead.
            Dim TotalNC As Double = item.LinhasDoc.Sum(Function(x) x.Valor)
            Dim Serie As String = item.Serie

            Dim index As Integer = Me.DGNotasCredito.Rows.Add(item.Cliente.Nome, item.Cliente.Nif, Serie, item.DescricaoDoc, TotalNC.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola), chkSelNC.Checked)
            Me.DGNotasCredito.Rows(index).Tag = item
            Me.DGNotasCredito.Rows(index).Cells(dgtEntidade.Index).ToolTipText = item.Cliente.Nome
        Next


        CalculaTotaisNC()
    End Sub

    'percorrer o datagrid assim optimizamos porque só escolhe os documentos de NC que figuram no grid
    Private Function GetNCProcessar() As List(Of Documento)
        ' Writes each row's checkbox to its document's EmitirNC as True or False and returns the
        ' ticked documents. The flag stays on the documents after the call, and Faturar uses the
        ' returned list.
        Dim Lista As New List(Of Documento)

        Dim HashNC As HashSet(Of String) = DadosAcesso.GetTiposDocsNotaCredito

        For Each row As DataGridViewRow In Me.DGNotasCredito.Rows()
            Dim item As Documento = TryCast(row.Tag, Documento)
            If Not HashNC.Contains(item.TipoDocumento) Then Continue For
            If CBool(row.Cells(dgChkEmitirNC.Index).Value) Then
                item.EmitirNC = True
                Lista.Add(item)
            Else
                item.EmitirNC = False
            End If
        Next


        Return Lista
    End Function

    ''' <summary>
    ''' Final step after the user confirms. It saves the clients, checks the document date against
    ''' the due date again and drops unticked credit notes. It then closes and disposes the form,
    ''' and only after that raises ConfirmarFaturarDocs with ListaDocs and the DD flag.
    ''' </summary>
    Private Sub Faturar()
        ' Clients are saved before the date check, so they are saved even when that check stops
        ' the run.
        Me.GravaCliente()

        Dim HashNC As HashSet(Of String) = DadosAcesso.GetTiposDocsNotaCredito

        Dim DataVenc As Date = DpDataVencimento.Value
        Dim TipoDoc As String = CStr(Me.CmbTipoDoc.SelectedValue)
        Dim DataDoc As Date = DpDataDoc.Value

        ' Equal dates are allowed: a due date on the document date passes.
        If DataDoc > DataVenc Then
            MyMsg.W("A data de vencimento deve ser superior ou igual à data do documento")
            Exit Sub
        End If

        Dim DataNotaCredito As Date = DpDataNotaCredito.Value

        ' Credit notes left unticked on the credit-notes tab are dropped here, so only the
        ' documents to issue reach the ConfirmarFaturarDocs handler.
        Dim NCsEmitir As List(Of Documento) = GetNCProcessar()
        ' NCsEmitir holds the objects taken from the grid row tags, the same instances that
        ' ListaDocs holds.
        ListaDocs.RemoveAll(Function(x) HashNC.Contains(x.TipoDocumento) AndAlso Not NCsEmitir.Contains(x))

        Me.Close()
        Me.Dispose()

        RaiseEvent ConfirmarFaturarDocs(ListaDocs, Me.chkGerarCobrancaDD.Checked)
    End Sub

    ''' <summary>
    ''' Sends the clients of all non-credit-note documents to the clients web service in one call,
    ''' using a fresh access record instead of the DadosAcesso field. Does nothing when there are no
    ''' such documents.
    ''' </summary>
    Private Sub GravaCliente()
        Dim HashNC As HashSet(Of String) = DadosAcesso.GetTiposDocsNotaCredito

        Dim ListaClientes1 As List(Of DadosCliente) = ListaDocs.FindAll(Function(x) (Not HashNC.Contains(x.TipoDocumento))).Select(Function(itm) itm.Cliente).ToList()

        If ListaClientes1.Count = 0 Then Exit Sub

        Dim CliSrv As New Faturacao.API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        Dim acesso As AcessoServico = CliSrv.Get(1)

        Dim GestorClientes As New WsFaturacaoClientes(acesso)

        Dim MsgErro As String = ""

        If ApplicationHelper.IsNIF_FendaTo(acesso.Nif) Then
            'regra específica: Não usa códigos postais com mais de 4 dígitos
            For Each cli As DadosCliente In ListaClientes1
                ' For the IsNIF_FendaTo NIF, postal codes longer than four characters are cut to
                ' the first four, so "12345" becomes "1234". The client objects are changed in
                ' place, so the documents carry the shortened code too.
                If cli.CodPostal.Count > 4 Then
                    cli.CodPostal = cli.CodPostal.Substring(0, 4)
                End If
            Next
        End If

        GestorClientes.GuardarListaClientes(ListaClientes1, MsgErro)
    End Sub

    ''' <summary>
    ''' Returns True when the observations box is empty or the invoice-type documents share at most
    ''' one distinct client NIF. False means one observation would go to several entities, and the
    ''' caller asks for confirmation. Example: NIFs A, A, B give two distinct values and False.
    ''' </summary>
    Private Function VerificaCampoObs() As Boolean
        If txtObs.Text.Length = 0 Then Return True

        Dim TipoDoc As String = CStr(Me.CmbTipoDoc.SelectedValue)

        Dim TiposDocsAFaturar As HashSet(Of String) = DadosAcesso.GetTiposDocsFaturas

        Dim ListaDocs As List(Of Documento) = Me.ListaDocs.FindAll(Function(x) TiposDocsAFaturar.Contains(x.TipoDocumento))


        Dim Nifs As List(Of String) = ListaDocs.Select(Function(x) x.Cliente.Nif).Distinct().ToList()
        If Nifs.Count > 1 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Runs the validations in order and stops at the first failure with a warning. Only when all
    ''' of them pass and no sales processing is running does it ask "Deseja Criar Documentos?" and
    ''' pass control to Faturar.
    ''' </summary>
    Private Sub BtFaturar_Click(sender As Object, e As EventArgs) Handles BtFaturar.Click
        Dim HashNC As HashSet(Of String) = DadosAcesso.GetTiposDocsNotaCredito
        Dim TipoDoc As String = CStr(Me.CmbTipoDoc.SelectedValue)

        If Me.ListaDocs.Count = 0 Then
            MyMsg.W("Não existem documentos para processar.")
            Exit Sub
        End If

        'Verificar se os clientes incluidos no gradoda frente têm o NIF válido (não estão a 0000000000)

        'Situação 1 -> lista com NIFs dos Responsáveis para a Fatura-Recibo
        Dim ListaNifsREcibos As New HashSet(Of String)()

        ' Country code compared with each responsible: "PT" normally, or "PRT" when UsaInovar_SAGE
        ' is true for the school NIF.
        Dim Pais As String = "PT"

        If FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola) Then
            Pais = "PRT"
        End If

        ' Responsibles with a country set, different from the local code and with a NIF, go into
        ' the exemption set; documents whose client NIF is in that set skip NIF validation.
        For Each itm As Responsavel In Me.DcResponsaveis.Values
            If (Not itm.Country = "") AndAlso (Not itm.Country = Pais) AndAlso (Not itm.Nif = "") Then
                ListaNifsREcibos.Add(itm.Nif)
            End If
        Next

        Dim ResultadoVerificaNIFS As New List(Of String)
        'Situação 2 -> documentos com nif que não seja 9 numeros e cujo cliente não estiver na lista de responsáveis fora do país
        For Each item As Documento In Me.ListaDocs
            If ListaNifsREcibos.Contains(item.Cliente.Nif) Then Continue For
            ' Every other client NIF must pass Utils.ValidaNIF. All failures are collected, shown
            ' together in JAvisos, and nothing is issued.
            If Not Utils.ValidaNIF(item.Cliente.Nif) Then
                ResultadoVerificaNIFS.Add($"O cliente {item.Cliente.Nome}, NIF {item.Cliente.Nif}, tem o NIF inválido")
            End If
        Next

        'Tem Erros no NIF
        If ResultadoVerificaNIFS.Count > 0 Then
            Dim frm As New JAvisos()
            frm.PopulateForm(ResultadoVerificaNIFS)
            frm.ShowDialog()
            Exit Sub
        End If

        Dim ListaFaturar As List(Of Documento) = Me.ListaDocs.FindAll(Function(x) Not HashNC.Contains(x.TipoDocumento))

        Dim ListaDocsNCs As List(Of Documento) = Me.ListaDocs.FindAll(Function(x) HashNC.Contains(x.TipoDocumento))

        If ListaFaturar.Count = 0 And ListaDocsNCs.Count = 0 Then
            MyMsg.W("Não existem documentos para processar.")
            Exit Sub
        End If


        ' Se não for criado, cria 
        Dim fs As New FaturacaoService


        ' CriaCaminhoSEPA receives the physical web path; a False result blocks issuing.
        If Not fs.CriaCaminhoSEPA(Utils.GetPhysicalWebPath(Me)) Then
            MyMsg.W("Não é possivel criar documentos. O Caminho para os ficheiros SEPA não foi encontrado")
            Exit Sub
        End If

        ' The time is checked only when the option is both ticked and visible, the same condition
        ' AtualizaDataPorHoraMinutos uses.
        If (chkDefinirHora.Checked AndAlso chkDefinirHora.Visible) Then
            If Not Faturacao.Helpers.Utils.HoraValida(mskHora.Text) Then
                MyMsg.W("A hora definida não é válida")
                Exit Sub
            End If
        End If
        ' Same rule as in Faturar, checked here before the user is asked to confirm.
        If (Me.DpDataVencimento.Value < Me.DpDataDoc.Value) Then
            MyMsg.W("A data de Vencimento deve ser superior ou igual à data de documento")
            Exit Sub
        End If
        If Not VerificaModoPagContaBancaria() Then
            Exit Sub
        End If

        If Not SeriesValidas(True) Then
            Exit Sub
        End If


        ' A Yes answer goes through FaturarComObs, which stamps the fields with the observation
        ' and calls Faturar directly; the payment-mode and in-progress checks further down do not
        ' run on that path.
        If Not VerificaCampoObs() Then
            'se tiverobservações preenchidas 
            'se os clientes foram todos do mesmo fica inserido em todos os documentos
            'se os clientes forem diferentes informar de que a obervação colocada vai ser colocada em todos os documentos
            MyMsg.YN("O Campo de observações foi preenchido e existem Entidades diferentes. Se continuar a operação os documentos emitidos terão a mesma observação. Deseja continuar?", AddressOf FaturarComObs)
            Exit Sub
        End If


        'Verificar se o Modo Pagamento está preenchido, caso ele esteja visível
        If Me.PanelModoPag.Visible Then
            If cmbModoPag.SelectedItem Is Nothing Then
                ' A payment mode is required only for a sales type whose TipoDocumento is 1 or 2
                ' (PodeDD or PodeMB), the same test CmbTipoDoc_SelectedValueChanged uses for the
                ' panel.
                Dim PodeDD As Boolean = Me.DadosAcesso.TipoDocs.Exists(Function(x) x.CodTipoDoc = TipoDoc AndAlso x.Modulo = ModuloFaturacao.Venda AndAlso x.TipoDocumento = 1)
                Dim PodeMB As Boolean = Me.DadosAcesso.TipoDocs.Exists(Function(x) x.CodTipoDoc = TipoDoc AndAlso x.Modulo = ModuloFaturacao.Venda AndAlso x.TipoDocumento = 2)
                If (PodeDD OrElse PodeMB) Then
                    MyMsg.W("Indique o modo de pagamento")
                    Exit Sub
                End If
            End If
        End If

        Dim ComObserv As Boolean = txtObs.Text.Length > 0
        ' Fields are stamped before the in-progress checks, so the documents are already updated
        ' even if issuing is refused below; this call can also remove DD documents with bad
        ' collection dates.
        AtualizaCamposDocumento(ComObserv)

        ' Two guards: the application-wide flag, then a service check for sales documents being
        ' processed. A message from the service is shown when it returns one.
        If ApplicationHelper.EstaAGerarDocumentoAgenda Then
            MyMsg.W("Neste momento encontra-se documentos em processo. Por favor aguarde e tente mais tarde.")
            Exit Sub
        End If

        Dim GestorDoc As New WsFaturacaoDocumentosV3(Me.DadosAcesso)

        'o webservice vai apanhar a thread e verificar se é diff nul
        Dim MsgErro As String = ""
        If GestorDoc.VerificarSeEstaAProcessarDocumentosVenda(MsgErro) Then
            If MsgErro <> "" Then
                MyMsg.W(MsgErro)
            Else
                MyMsg.W("Neste momento encontra-se documentos em processo. Por favor aguarde e tente mais tarde.")
            End If
        Else

            MyMsg.YN("Deseja Criar Documentos?", AddressOf Faturar)

        End If

    End Sub

    ''' <summary>
    ''' Observations are offered only when the invoice-type documents belong to exactly one client
    ''' NIF; no documents, or several NIFs, hide the field. Example: three invoices for the same NIF
    ''' show it.
    ''' </summary>
    Private Function VerificaPodeMostrarCampoObs() As Boolean
        If Me.ListaDocs.Count = 0 Then Return False

        Dim TipoDoc As String = CStr(Me.CmbTipoDoc.SelectedValue)

        Dim TiposDocsAFaturar As HashSet(Of String) = DadosAcesso.GetTiposDocsFaturas

        Dim ListaDocs As List(Of Documento) = Me.ListaDocs.FindAll(Function(x) TiposDocsAFaturar.Contains(x.TipoDocumento))

        Dim Nifs As List(Of String) = ListaDocs.Select(Function(x) x.Cliente.Nif).Distinct().ToList()
        If Nifs.Count = 0 Then Return False
        If Nifs.Count > 1 Then Return False
        Return True
    End Function

    Private Sub MostraObservacoes(Mostrar As Boolean)
        Me.lblObs.Visible = Mostrar
        Me.txtObs.Visible = Mostrar
        ' Clears the text whether showing or hiding, so a reload never carries old observations
        ' into the documents.
        txtObs.Text = ""
    End Sub

    ''' <summary>
    ''' Callback for a Yes answer to the observations question: stamps the fields with the
    ''' observation and goes straight to Faturar.
    ''' </summary>
    Private Sub FaturarComObs()
        AtualizaCamposDocumento(True)
        Faturar()
    End Sub

    ''' <summary>
    ''' Writes the user's choices onto every document just before issuing. Credit notes get the
    ''' credit-note date as both document and due date, plus the credit-note CAE. Other documents
    ''' get the selected type, date, due date and CAE; F and FR types also get the payment mode and
    ''' account, and their observations are rebuilt. Afterwards the DD collection dates are
    ''' validated and the CDU fields set.
    ''' </summary>
    Private Sub AtualizaCamposDocumento(ComObservacoes As Boolean)
        Dim CAE As String = ""
        Dim CAENC As String = ""

        ' A hidden CAE combo yields an empty CAE.
        If Me.cmbCAE.Visible Then CAE = Me.cmbCAE.Text
        If Me.cmbCAENC.Visible Then CAENC = Me.cmbCAENC.Text

        Dim TiposDocsAFaturar As HashSet(Of String) = DadosAcesso.GetTiposDocs({Faturacao.ExternalServices.TipoDoc.F, Faturacao.ExternalServices.TipoDoc.FR}.ToList)

        Dim HashNC As HashSet(Of String) = DadosAcesso.GetTiposDocsNotaCredito


        Dim TipoDoc As String = CStr(Me.CmbTipoDoc.SelectedValue)

        Dim ModoPag As String = CStr(Me.cmbModoPag.SelectedValue)

        For Each doc In ListaDocs
            If HashNC.Contains(doc.TipoDocumento) Then
                doc.DataDoc = AtualizaDataPorHoraMinutos(doc, Me.DpDataNotaCredito.Value.Date, Me.mskHora.Text)
                doc.DataVencimento = doc.DataDoc
                doc.CAE = CAENC
            Else
                doc.TipoDocumento = TipoDoc
                doc.DataDoc = AtualizaDataPorHoraMinutos(doc, Me.DpDataDoc.Value.Date, Me.mskHora.Text)
                doc.DataVencimento = Me.DpDataVencimento.Value.Date
                doc.CAE = CAE
                'somente Documento de Venda a Dinheiro ou Fatura Recibo
                If TiposDocsAFaturar.Contains(TipoDoc) Then
                    ' Overwrites ModoPag with the combo value for F and FR types, including any DD
                    ' set earlier by the mandate rules.
                    doc.ModoPag = ModoPag

                    If Angola Then
                        ' Angola copies the account only for MB or RPT with an account selected;
                        ' elsewhere it needs cash-account access and an account selected.
                        ' GetIdContaFromHash and GetIdBancoFromHash split the combo value built by
                        ' ContaBancaria.GetId.
                        If ModoPag.IsIn("MB", "RPT") And Me.CmbConta.SelectedItem IsNot Nothing Then
                            doc.ContaBanc = Domain.ContasBancarias.GetIdContaFromHash(CStr(Me.CmbConta.SelectedValue))
                            doc.IdBanco = Domain.ContasBancarias.GetIdBancoFromHash(CStr(Me.CmbConta.SelectedValue))
                        End If
                    Else
                        If Me._temAcessoContasCaixa And Me.CmbConta.SelectedItem IsNot Nothing Then
                            doc.ContaBanc = Domain.ContasBancarias.GetIdContaFromHash(CStr(Me.CmbConta.SelectedValue))
                            doc.IdBanco = Domain.ContasBancarias.GetIdBancoFromHash(CStr(Me.CmbConta.SelectedValue))
                        End If
                    End If
                End If

                ' The first call saves the generated Obs into Exercicio, and later calls rebuild
                ' Obs from that saved text, so repeated runs do not stack observations. Example:
                ' Exercicio "X" with txtObs "Y" gives Obs "Y. X"; without observations, Obs goes
                ' back to "X".
                If String.IsNullOrEmpty(doc.Exercicio) Then doc.Exercicio = doc.Obs

                If ComObservacoes Then
                    doc.Obs = Me.txtObs.Text
                    If Not String.IsNullOrEmpty(doc.Exercicio) Then doc.Obs &= ". " & doc.Exercicio
                Else
                    doc.Obs = doc.Exercicio
                End If
            End If
        Next
        ' When collection dates fail validation, the invalid DD documents are removed and CDUs are
        ' not assigned in this run.
        If Not ValidaDataCobranca() Then Exit Sub

        AtribuirCDUs()
    End Sub
    ''' <summary>
    ''' Returns the date to store on a document and sets doc.HoraDefinida when a time is applied.
    ''' For the one hard-coded school NIF, today's date becomes the current time, and HoraDefinida
    ''' is set for any date. Elsewhere the time in hora is combined with the date only when
    ''' chkDefinirHora is ticked and visible and the time is valid; otherwise the date comes back
    ''' unchanged.
    ''' </summary>
    Private Function AtualizaDataPorHoraMinutos(ByRef doc As documento, ByVal data As Date, ByVal hora As String) As date
        Dim dr As Date = data
        If SessionHelper.NIFEscola = "600087611" Then
            If data.Date = Date.Today Then
                'Neste caso colocar Hora Atual
                dr = Date.Now
            End If
            doc.HoraDefinida = True
        Else

            If chkDefinirHora.Checked AndAlso chkDefinirHora.Visible() Then

                If Faturacao.Helpers.Utils.HoraValida(hora) Then
                    dr = Faturacao.Helpers.Utils.AtualizaDataPorHoraMinutos(data, hora)
                    doc.HoraDefinida = True
                End If

            End If
        End If
        Return dr
    End Function

    ''' <summary>
    ''' Lists only active sales-module document types, with the code as value and Descr as text. The
    ''' configured default type is selected only if it appears in that list.
    ''' </summary>
    Private Sub PreencheComboTipoDoc()
        Dim BTipoDocs As New DataTable
        BTipoDocs.Columns.Add("ID", GetType(String))
        BTipoDocs.Columns.Add("Descricao", GetType(String))
        BTipoDocs.AcceptChanges()

        Dim Lista As List(Of ConfigTipoDoc) = Me.DadosAcesso.TipoDocs.FindAll(Function(x) x.Modulo = ModuloFaturacao.Venda AndAlso x.Ativo)

        For Each itm As ConfigTipoDoc In Lista
            BTipoDocs.Rows.Add(itm.CodTipoDoc, itm.Descr)
        Next
        BTipoDocs.AcceptChanges()

        CmbTipoDoc.DataSource = BTipoDocs
        CmbTipoDoc.DisplayMember = "Descricao"
        CmbTipoDoc.ValueMember = "ID"

        If Not String.IsNullOrEmpty(DadosAcesso.TipoDocPorDefeito) Then
            If Lista.Exists(Function(x) x.CodTipoDoc = DadosAcesso.TipoDocPorDefeito) Then
                Me.CmbTipoDoc.SelectedValue = DadosAcesso.TipoDocPorDefeito
            End If
        End If

    End Sub

    ''' <summary>
    ''' Due date = document date + TxtDias days. Text that is not numeric, including empty text, is
    ''' reset to "0" first. Example: 30 days after a document dated the 1st of a 31-day month gives
    ''' the 31st.
    ''' </summary>
    Private Sub CalculaDataVencimento()
        If Not IsNumeric(TxtDias.Text) Then

            TxtDias.Text = "0"
        End If

        Dim numDias As Integer
        numDias = CInt(TxtDias.Text)
        Dim dataDoc As Date = DpDataDoc.Value()
        Dim dataCalculo As Date
        dataCalculo = dataDoc.AddDays(numDias)
        DpDataVencimento.Value = dataCalculo
    End Sub

    ''' <summary>
    ''' Registers the controls whose changes count as dirty and the button the warning is attached
    ''' to, then runs the initial direct-debit SEPA check, which reads ListaDocs and the DD
    ''' checkbox.
    ''' </summary>
    Private Sub JDadosFaturar_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.dirtyWarning.SetControlsToHandlerWhenDirty(Me.DpDataDoc, Me.DpDataVencimento, Me.CmbTipoDoc, Me.TxtDias, Me.DGResultados)

        Me.dirtyWarning.SetWarningControl(Me.BtFaturar)

        ProcessaValidaSEPAXmlTesteInicial()
    End Sub



    ''' <summary>
    ''' Regenerates ListaDocs from the agendas with the currently selected type; the credit notes
    ''' kept in the field are reused.
    ''' </summary>
    Private Sub ChkAgrupar_Click(sender As Object, e As EventArgs) Handles ChkAgrupar.Click
        MostraResultados()
    End Sub

    Private Sub CmbTipoDoc_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbTipoDoc.SelectedValueChanged
        ' Reacts only to user changes made while the combo has focus; programmatic selection in
        ' PreencheComboTipoDoc does not get past this line.
        If Not CmbTipoDoc.Focused Then Exit Sub
        Dim TipoDoc As String = CmbTipoDoc.SelectedValue
        If Me.ListaDocs Is Nothing Then Exit Sub
        'extrair Documentos de Venda (exclui Notas de Crédito)
        Dim HashVdas As HashSet(Of String) = DadosAcesso.GetTiposDocsFaturas
        Dim HashNC As HashSet(Of String) = DadosAcesso.GetTiposDocsNotaCredito

        ' Clears ModoPag on non-credit-note documents and sets DD again where the client or
        ' responsible NIF has an active mandate; credit notes keep their mode.
        For Each doc In ListaDocs
            If HashNC.Contains(doc.TipoDocumento) Then
                Continue For
            Else
                doc.ModoPag = ""
                If Me.DcNifsMandatos.ContainsKey(doc.Cliente.Nif) Or Me.DcNifsMandatos.ContainsKey(doc.NifResponsavel) Then
                    If TipoDoc.Contains(TipoDoc) Then
                        doc.ModoPag = "DD"
                    End If
                End If
            End If
        Next

        ' PodeDD and PodeMB test the sales type's TipoDocumento for 1 and 2; either one shows the
        ' payment panel.
        Dim PodeDD As Boolean = Me.DadosAcesso.TipoDocs.Exists(Function(x) x.CodTipoDoc = TipoDoc AndAlso x.Modulo = ModuloFaturacao.Venda AndAlso x.TipoDocumento = 1)
        Dim PodeMB As Boolean = Me.DadosAcesso.TipoDocs.Exists(Function(x) x.CodTipoDoc = TipoDoc AndAlso x.Modulo = ModuloFaturacao.Venda AndAlso x.TipoDocumento = 2)

        Me.PanelModoPag.Visible = PodeDD OrElse PodeMB

        'reset documentos
        If PodeMB Then
            'Limpar documentos caso a lista de docs tenha FNC
            ListaDocs.RemoveAll(Function(f) f.TipoDocumento.Equals("FNC"))
        End If

        'Não Podemos misturar a Fatura Recibo com Dinheiro quando se opta em Pagar ou FR ou Dinheiro.Principalmente para as séries

        For Each doc In ListaDocs
            ' Substring test on the selected code, applied to every document, credit notes
            ' included. With "FR" selected, a document typed "F" or "R" keeps its type, while one
            ' typed "NC" becomes "FR".
            If TipoDoc.Contains(doc.TipoDocumento) Then Continue For
            doc.TipoDocumento = TipoDoc
        Next

        ' Refreshes series, payment mode, last-document dates and grid in that order;
        ' BuscaDataUltimoDoc and Preenche read the retyped documents.
        PreencheComboSerie()
        EscolheModo()
        BuscaDataUltimoDoc(TipoDoc)
        Preenche()

    End Sub
    ''' <summary>
    ''' Pressing Enter in the days box, like leaving it, recalculates the due date.
    ''' </summary>
    Private Sub TxtDias_EnterKeyDown(objSender As Object, objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles TxtDias.EnterKeyDown
        CalculaDataVencimento()
    End Sub

    Private Sub TxtDias_LostFocus(sender As Object, e As EventArgs) Handles TxtDias.LostFocus
        CalculaDataVencimento()
    End Sub

    Private Sub DpDataDoc_ValueChanged(sender As Object, e As EventArgs) Handles DpDataDoc.ValueChanged
        ' Only user edits recalculate; the due date then follows the new document date plus
        ' TxtDias days.
        If Not Me.DpDataDoc.Focused Then Exit Sub
        CalculaDataVencimento()

        pnlSeriesInvalidas.Visible = Not SeriesValidas()
    End Sub

    ''' <summary>
    ''' Invoice-type documents whose ModoPag is DD; the SEPA and collection-date checks work on this
    ''' subset.
    ''' </summary>
    Private Function GetDocsDebitoDireto() As List(Of Documento)
        'extrair Documentos de Venda (exclui Notas de Crédito)
        Dim HashVdas As HashSet(Of String) = DadosAcesso.GetTiposDocsFaturas

        Return Me.ListaDocs.FindAll(Function(x)
                                        If Not HashVdas.Contains(x.TipoDocumento) Then Return False
                                        Return x.ModoPag = "DD"
                                    End Function)

    End Function

  Private _modoPagContaCaixaGalnozo As List(Of String)

#Region "Validação débitos diretos SEPA"

  ''' <summary>
  ''' Initial check at load, run only with DD collection ticked and DD documents present. Bank
  ''' accounts of the distinct client NIFs are validated first; on errors they are listed, every DD
  ''' document leaves the batch and the grid is redrawn. Otherwise a remittance is built, a preview
  ''' SEPA XML generated and passed to SEPAValidator, whose MostraResultados event reports back
  ''' through MostraValidacaoSEPA.
  ''' </summary>
  Private Sub ProcessaValidaSEPAXmlTesteInicial()

    If Not chkGerarCobrancaDD.Checked Then Exit Sub
    Dim lstDocs As List(Of Documento) = GetDocsDebitoDireto()

    If lstDocs.Count = 0 Then Exit Sub

    Dim cnnstr As String = ApplicationHelper.GetCnnStrIdent()

    Dim FServ As FaturacaoService = New FaturacaoService()
    Dim ListaNIF = lstDocs.Select(Function(x) x.Cliente.Nif).Distinct().ToList()
    If ListaNIF.Count = 0 Then Exit Sub

    Dim erros = FServ.ValidaContasBancarias(ListaNIF, cnnstr)
    If erros.Count > 0 Then
      Dim msgerro As List(Of String) = New List(Of String)
      msgerro.Add("Existem erros na validação dos débitos diretos.")
      msgerro.Add("Os pagamentos de débitos diretos serão retirados da lista de pagamentos.")
      msgerro.Add(("De seguida mostra os erros encontrados." & vbCrLf))
      msgerro.AddRange(erros)

      Dim MsgSelecaoDocs As New JListarMensagensTexto
      MsgSelecaoDocs.PopulateForm(msgerro)
      MsgSelecaoDocs.ShowDialog()
      ' Remove processamento de DD
      ListaDocs.RemoveAll(Function(x) x.ModoPag = "DD")
      Preenche()
      Exit Sub
    Else
      ' Documents with an empty IDdoc are left out of the preview remittance, which uses the
      ' current year.
      Dim rmsBcr = FServ.CriaRemessaComBaseDocumentos(lstDocs.FindAll(Function(x) String.IsNullOrEmpty(x.IDdoc) = False), Date.Now.Year, cnnstr, DadosAcesso)

      Dim XmlSdd = FServ.GerarSepaXMLCobrancaPrevisao(rmsBcr, cnnstr, SessionHelper.NIFEscola)
      Dim ValidaServSEPA As SEPAValidator = New SEPAValidator()
      ' The handler is attached before validation starts, so results raised during ValidarSEPA_XML
      ' reach MostraValidacaoSEPA.
      AddHandler ValidaServSEPA.MostraResultados, AddressOf MostraValidacaoSEPA
      ValidaServSEPA.ValidarSEPA_XML(XmlSdd)

    End If

  End Sub

  ''' <summary>
  ''' Returns True when DD collection is unticked, or when the service finds no errors in the
  ''' remittance built from the DD documents. Otherwise it lists the errors, removes the DD
  ''' documents whose IDdoc the service put in lstDocsMudarData, redraws the grid and returns False.
  ''' </summary>
  Private Function ValidaDataCobranca() As Boolean

    If Not chkGerarCobrancaDD.Checked Then Return True
    Dim cnnstr As String = ApplicationHelper.GetCnnStrIdent()

    Dim FServ As FaturacaoService = New FaturacaoService()


    Dim rmsavis = FServ.CriaRemessaComBaseDocumentos(GetDocsDebitoDireto(), Date.Now.Year, cnnstr, DadosAcesso)
    Dim lstDocsMudarData As List(Of String) = New List(Of String)
    Dim erros = FServ.ValidaDataCobranca(rmsavis, cnnstr, lstDocsMudarData)

    If erros.Count > 0 Then
      Dim msgerro As List(Of String) = New List(Of String)
      msgerro.Add("Existem erros na validação dos débitos diretos.")
      msgerro.Add("Os pagamentos de débitos diretos inválidos serão retirados da lista de pagamentos.")
      msgerro.Add(("De seguida mostra os erros encontrados." & vbCrLf))
      msgerro.AddRange(erros)

      Dim MsgSelecaoDocs As New JListarMensagensTexto
      MsgSelecaoDocs.PopulateForm(msgerro)
      MsgSelecaoDocs.ShowDialog()
      ' Removal below matches by IDdoc, so every document sharing the IDdoc of an invalid DD
      ' document leaves the list.
      Dim docsNaoValidos = From doc In ListaDocs Where doc.ModoPag = "DD" And lstDocsMudarData.Contains(doc.IDdoc)
      ' Remove processamento de DD
      ListaDocs.RemoveAll(Function(x) docsNaoValidos.Any(Function(y) y.IDdoc = x.IDdoc))
      Preenche()
      Return False

    End If
    Return True
  End Function

  ''' <summary>
  ''' The validator passes the error text as sender; Nothing or an empty string means valid, and
  ''' nothing happens. Otherwise the text is split at each carriage return, shown, and every DD
  ''' document is removed before the grid is redrawn.
  ''' </summary>
  Private Sub MostraValidacaoSEPA(ByVal sender As Object, ByVal e As System.EventArgs)
    Dim msgerror As String = TryCast(sender, String)
    If msgerror IsNot Nothing Then
      If msgerror <> "" Then

        Dim MsgSelecaoDocs As New JListarMensagensTexto
        Dim msgerro As List(Of String) = New List(Of String)
        msgerro.Add("Existem erros na validação dos débitos diretos.")
        msgerro.Add("Os pagamentos de débitos diretos serão retirados da lista de pagamentos.")
        msgerro.Add(("De seguida mostra os erros encontrados." & vbCrLf))
        msgerro.AddRange(msgerror.Split(CType(vbCr, Char)).ToList())

        MsgSelecaoDocs.PopulateForm(msgerro)
        MsgSelecaoDocs.ShowDialog()
        ListaDocs.RemoveAll(Function(x) x.ModoPag = "DD")
        Preenche()
      End If
    End If
  End Sub

#End Region

  ''' <summary>
  ''' Fills custom fields on non-credit-note documents: CDU_ENTFINANCEIRA as "Recebeu de: " plus the
  ''' responsible's name, and CDU_ANO and CDU_TURMA from the student of the document's agenda.
  ''' Missing keys leave the fields untouched. With no responsibles loaded it exits early, which
  ''' also skips the year and class fields.
  ''' </summary>
  Private Sub AtribuirCDUs()

    If Me.DcResponsaveis.Count = 0 Then Exit Sub

    Dim tiposDocNC = DadosAcesso.GetTiposDocsNotaCredito()

    For Each doc In ListaDocs
      If tiposDocNC.Contains(doc.TipoDocumento) Then
        ' Não atribui CDU a notas de credito
      Else
        With doc
          If DcResponsaveis.ContainsKey(.RefIdResponsavel) Then .CDU_ENTFINANCEIRA = "Recebeu de: " & DcResponsaveis(.RefIdResponsavel).NomeResponsavel
          If DcAgendaAluno.ContainsKey(.RefIdAgenda) Then
            Dim dadosAluno = DcAgendaAluno(.RefIdAgenda)
            .CDU_ANO = dadosAluno.AnoEscolarDescricao
            .CDU_TURMA = dadosAluno.Turma
          End If
        End With

      End If

    Next
  End Sub

  ''' <summary>
  ''' Fires on every change, including those made by CalculaDataVencimento, not only user edits. The
  ''' window tooltip is recalculated, and the message is shown as a warning when any invoice-type
  ''' document has EmitirNC False.
  ''' </summary>
  Private Sub DpDataVencimento_ValueChanged(sender As Object, e As EventArgs) Handles DpDataVencimento.ValueChanged
    Dim Msg = CalculaPeriodoValidoEnvio()
    Dim tipoDocAPagar = DadosAcesso.GetTiposDocsFaturas()
    Dim docProcessar = ListaDocs.Find(Function(x) x.EmitirNC = False And tipoDocAPagar.Contains(x.TipoDocumento))
    If docProcessar IsNot Nothing Then

      MyMsg.W(Msg)
    End If
  End Sub

  ''' <summary>
  ''' The SEPA submission window runs from 14 to 10 days before the due date; for example, a due
  ''' date on the 20th gives the 6th to the 10th of the same month.
  ''' </summary>
  Private Function CalculaPeriodoValidoEnvio() As String
    Dim min = DpDataVencimento.Value.Date.AddDays(-14)
    Dim max = DpDataVencimento.Value.Date.AddDays(-10)
    Dim Msg = "Com base na Data de Cobrança deve submeter o ficheiro SEPA entre " & min & " e " & max
    ToolTip1.SetToolTip(DpDataVencimento, Msg)
    ToolTip1.SetToolTip(Label2, Msg)
    Return Msg
  End Function

  Private Sub chkSelNC_CheckedChanged(sender As Object, e As EventArgs) Handles chkSelNC.CheckedChanged
    ' Acts on user clicks only: ticks or unticks every credit-note row, then recalculates the
    ' total.
    If Not chkSelNC.Focused Then Exit Sub
    DGNotasCredito.Visible = False
    For Each grow As DataGridViewRow In DGNotasCredito.Rows
      grow.Cells(dgChkEmitirNC.Index).Value = chkSelNC.Checked
    Next
    DGNotasCredito.Visible = True
    CalculaTotaisNC()
  End Sub

  Private Sub CalculaTotaisNC()
    ' Goes through GetNCProcessar, so recalculating also writes EmitirNC on each credit note. The
    ' total sums TotalDocumento of the ticked notes; ticked notes of 20.00 and 5.00 show "25.00"
    ' plus the currency.
    Dim lstNCErrosSerie = GetNCProcessar()
    Dim TotalNC = lstNCErrosSerie.Sum(Function(x) x.TotalDocumento)
    txtTotalNC.Text = TotalNC.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)

  End Sub

  Private Sub DGNotasCredito_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGNotasCredito.CellContentClick
    If e.RowIndex < 0 Then Exit Sub ' Clique sobre o cabeçalho
    ' Only clicks in the emit column change the total.
    If (e.ColumnIndex = dgChkEmitirNC.Index) Then CalculaTotaisNC()
  End Sub

  Private Sub cmbModoPag_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbModoPag.SelectedValueChanged
    ' Acts only on user changes to a visible combo; the account panel then follows the new mode.
    If Not cmbModoPag.Focused Then Exit Sub
    If Not cmbModoPag.Visible Then Exit Sub
    MudaVisibilidadeConta()

  End Sub

  ''' <summary>
  ''' Steps run in order. Without cash-account access the panel is hidden. With no config for the
  ''' document type nothing changes. Next the bank account is preselected from MovsBanc or cleared.
  ''' For Angola, modes outside _modoPagContaCaixaTalatona hide and clear the account. Finally only
  ''' advance-payment types show the panel.
  ''' </summary>
  Private Sub MudaVisibilidadeConta()

    Dim UsaInovarSIGE = FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola)
    Dim modoPag = CStr(cmbModoPag.SelectedValue)
    Dim TemAcessoContasCaixa = ApplicationHelper.TemAcessoContasCaixa(SessionHelper.NIFEscola)
    Dim NifAngola = ApplicationHelper.IsNIFAngola(SessionHelper.NIFEscola)

    If TemAcessoContasCaixa = False Then
      pnlConta.Visible = False
      Exit Sub
    End If
    Dim codTipoDoc = CStr(CmbTipoDoc.SelectedValue)
    Dim confTipoDoc = DadosAcesso.TipoDocs.Find(Function(x) x.CodTipoDoc = codTipoDoc)
    If confTipoDoc Is Nothing Then Exit Sub

    ' Skipped when MovsBanc is empty, which leaves the current account selection as it was.
    If (_confGeral.MovsBanc IsNot Nothing) AndAlso (_confGeral.MovsBanc.Count > 0) Then
      Dim lstTiposDoc = _confGeral.MovsBanc.Find(Function(x) x.CodTipoDoc = codTipoDoc)
      If lstTiposDoc IsNot Nothing Then
        CmbConta.SelectedValue = lstTiposDoc.ContaBanc
      Else
        CmbConta.SelectedItem = Nothing
      End If
    End If

    If NifAngola Then
      If Not _modoPagContaCaixaTalatona.Contains(modoPag) Then
        pnlConta.Visible = False
        CmbConta.SelectedItem = Nothing
        Exit Sub
      End If
    End If

    If TemAcessoContasCaixa Then
      If confTipoDoc.TipoIdent.IsIn({TipoDoc.PagtoAdiantado, TipoDoc.FactAdiantamanto}) Then
        If UsaInovarSIGE Then
          ' With UsaInovarSIGE the panel shows only when an account is already selected, for
          ' example one preselected from MovsBanc.
          pnlConta.Visible = CmbConta.SelectedItem IsNot Nothing
        Else
          pnlConta.Visible = True
        End If
      Else
        pnlConta.Visible = False
        CmbConta.SelectedItem = Nothing
      End If
    Else
      pnlConta.Visible = False
      CmbConta.SelectedItem = Nothing
    End If
  End Sub

  ''' <summary>
  ''' The shared helper check runs first for every school. For Angola, a visible payment combo set
  ''' to MB or RPT also needs a selected account.
  ''' </summary>
  Private Function VerificaModoPagContaBancaria() As Boolean

    Dim NifAngola = ApplicationHelper.IsNIFAngola(SessionHelper.NIFEscola)
    If Not ApplicationHelper.ValidaContaBancariaPreenchida(SessionHelper.NIFEscola, CStr(cmbModoPag.SelectedValue), pnlConta.Visible, CmbConta.SelectedItem IsNot Nothing) Then Return False
    If Not NifAngola Then Return True
    If cmbModoPag.Visible = False Then Return True
    Dim modoPag = CStr(cmbModoPag.SelectedValue)
    If modoPag.IsIn({"MB", "RPT"}) Then
      If CmbConta.SelectedItem Is Nothing Then
        MyMsg.W("Indique a conta bancária")
        Return False
      End If
    End If

    Return True
  End Function

  ''' <summary>
  ''' Opens the series configuration; its ConfigurouSeries event reloads the series and documents on
  ''' this form.
  ''' </summary>
  Private Sub btConfigurarSeries_Click(sender As Object, e As EventArgs) Handles btConfigurarSeries.Click

    Dim Jconf = New JConfigurarTipoDocs

    AddHandler Jconf.ConfigurouSeries, AddressOf ConfigurouSeries

    Jconf.PopulateForm()
    Jconf.ShowDialog()

  End Sub

  Private Sub lbErrosSeries_Click(sender As Object, e As EventArgs) Handles lbErrosSeries.Click

  End Sub

  ''' <summary>
  ''' Clears the series cache so the combo reads fresh series, then regenerates ListaDocs and the
  ''' grids.
  ''' </summary>
  Private Sub ConfigurouSeries()
    _LstSeries = Nothing
    PreencheComboSerie()
    MostraResultados()
  End Sub

  Private Sub cmbSerie_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbSerie.SelectedValueChanged
    ' Acts on user choices of a real series only.
    If Not cmbSerie.Focused Then Exit Sub
    If cmbSerie.SelectedItem Is Nothing Then Exit Sub

    Dim Serie = CStr(cmbSerie.SelectedValue)
    Dim TipoDoc = CStr(CmbTipoDoc.SelectedValue)
    Dim DocsAlterados = False
    ' Every document, credit notes included, gets the chosen series. With any documents in the
    ' list the grid is redrawn; otherwise only the invalid-series panel is updated.
    For Each g In ListaDocs
      g.Serie = Serie
      DocsAlterados = True
    Next

    If DocsAlterados Then
      'Se alterar a serie de algum doc, volto a preencher pois tenho de remover os docs 
      'que estão com TODOS os documentos deste cliente com erro de serie
      Preenche()
    Else
      pnlSeriesInvalidas.Visible = Not SeriesValidas()
    End If

    ' Both CAE selections are cleared so that SugereCAE can set the suggestion for the new series.
    cmbCAE.SelectedItem = Nothing
    cmbCAENC.SelectedItem = Nothing

    SugereCAE(Serie, TipoDoc)
    BuscaDataUltimoDoc(TipoDoc)
  End Sub

  ''' <summary>
  ''' Picks the suggested CAE for the series and type pair from _LstSeries, falling back to the
  ''' first document's series when none is given. Invoice and advance-invoice types fill cmbCAE, and
  ''' credit-note types fill cmbCAENC. Other types, or an empty suggestion, leave the combos as they
  ''' are.
  ''' </summary>
  Private Sub SugereCAE(serie As String, codTipoDoc As String)
    If String.IsNullOrEmpty(serie) AndAlso ListaDocs IsNot Nothing AndAlso ListaDocs.Count > 0 Then
      serie = ListaDocs.First.Serie
    End If

    Dim tiposDocFact = DadosAcesso.GetTiposDocs(New List(Of TipoDoc) From {TipoDoc.Factura, TipoDoc.FactAdiantamanto})

    If tiposDocFact.Contains(codTipoDoc) Then
      Dim tpDoc = _LstSeries.Find(Function(x) x.Serie = serie And x.TipoDoc = codTipoDoc)
      If tpDoc IsNot Nothing AndAlso String.IsNullOrEmpty(tpDoc.CAEsugerido) = False Then
        cmbCAE.SelectedValue = tpDoc.CAEsugerido
      End If
    Else
      Dim tiposDocfactura = DadosAcesso.GetTiposDocsNotaCredito
      If tiposDocfactura.Contains(codTipoDoc) Then
        Dim tpNC = _LstSeries.Find(Function(x) x.Serie = serie And x.TipoDoc = codTipoDoc)
        If tpNC IsNot Nothing AndAlso String.IsNullOrEmpty(tpNC.CAEsugerido) = False Then
          cmbCAENC.SelectedValue = tpNC.CAEsugerido
        End If
      End If
    End If
  End Sub

  Private Sub chkDefinirHora_CheckedChanged(sender As Object, e As EventArgs) Handles chkDefinirHora.CheckedChanged
    ' Acts on user clicks only; ticking shows the time box, prefilled with the current HH:mm.
    If Not chkDefinirHora.Focused Then Exit Sub
    mskHora.Visible = chkDefinirHora.Checked
    If mskHora.Visible Then mskHora.Text = Date.Now.ToString("HH:mm")
  End Sub

  Private Sub mskHora_Click(sender As Object, e As EventArgs) Handles mskHora.Click
  End Sub

End Class
