' Manages sales documents for a date range or, when a student id is given, for that student and
' the student's responsibles. PopulateForm prepares session data and permissions. CarregaDados
' then loads documents into _ListaVendas, FiltraPreenche narrows them by the filter controls into
' DGDocumentos, and VerificaRefreshTabs fills the other report tabs only when they are viewed.
' Selected grid rows drive printing, e-mail sending, annulment and multibanco references. E-mail
' sending first groups documents into DcDocsCliente and then runs as a named background task. Bulk
' printing and bulk annulment also run in the background: a worker writes its results to fields,
' and a completion callback reads them and shows them.
Imports Faturacao.Web.Services
Imports Gizmox.WebGUI.Common
Imports Faturacao.Web.PdfPrinter
Imports Telerik.Reporting
Imports Faturacao.Web.Domain
Imports MilaLia.Reporting
Imports System.ComponentModel
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.ExExcel.Services
Imports Faturacao.DBASE.Models.Documentos
Imports Faturacao.Logs.Models
Imports Faturacao.Logs.Repository
Imports Faturacao.Web.PdfReader
Imports Faturacao.Web.Service
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.Web.App_Forms
Imports Faturacao.DBASE.Services.PedidosPagamento
Imports Faturacao.ExExcel
Imports MilaLia.Core.Domain
Imports PdfSharp.Pdf
Imports System.Net.Mail
Imports Faturacao.Web.forms
Imports Faturacao.ExternalServices.Services
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.DBASE
Imports Faturacao.DTO
Imports Faturacao.DBASE.Enumerados
Imports Faturacao.Reporting.RelatoriosFaturacao
Imports Faturacao.ExternalServices.QueryStrings
Imports ServiceStack.Text
Imports ServiceStack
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
Imports Faturacao.Web.Services.ClassesOperacoes.Faturacao
Imports Faturacao.DBASE.Services.Multibanco
Imports Faturacao.ExternalServices.Multibanco
Imports Faturacao.DBASE.Services.Cobrancas
Imports Faturacao.Services
Imports System.IO
Imports System.Net
Imports MilaLia.Core.Shared
Imports Faturacao.DBASE.Services.Configuracoes
Imports Faturacao.DBASE.Models.Configuracoes
Imports Faturacao.DBASE.Models.Estados
Imports Faturacao.DBASE.Services.Agenda
Imports Faturacao.DBASE.Services.Estados
Imports Faturacao.DBASE.Services.Utilizadores
Imports Faturacao.DBASE.Models.Utilizador
Imports Faturacao.DBASE.Models.Cobrancas
Imports Faturacao.DBASE.Models
Imports Faturacao.Helpers.MyDatesUtils
Imports Faturacao.Helpers
Imports Faturacao.DBASE.Services
Imports TaskBarEx

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class JGestaoDocumentos
    Inherits MilaLia.Core.Web.FormBase
    Implements ISecure

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Access record from AcessoAoServico.Get(1), loaded in PopulateForm. Most web-service calls
    ''' take it, and CarregaDados reads its TipoDocs, so it must be set before the first load.
    ''' </summary>
    Private DadosAcesso As AcessoServico
    Private _LstAgenda As List(Of Agenda)
    Private _LstIdsAgenda As List(Of Integer)
    Private DcResponsaveis As Dictionary(Of Integer, Responsavel)
    ''' <summary>
    ''' Documents grouped per e-mail destination. PreencheDadosEnvioVendas or
    ''' PreencheDadosEnvioFaturasNotasPagamento rebuild it from grid rows, EnviarEmailComOuSemErros
    ''' prunes it, the background send reads it, and GetListaClientes clears it at the end. Its
    ''' contents therefore depend on which of these ran last.
    ''' </summary>
    Private DcDocsCliente As New Dictionary(Of String, List(Of ExternalServices.Domain.Documento))
    ''' <summary>
    ''' Error text written by ExecutarEnvioEmails and read by ConcluiuEnvioEmails; an empty string
    ''' means the send reported no error.
    ''' </summary>
    Private ErroBarraProgresso As String = ""
    Private IdVia As Integer
    ''' <summary>
    ''' All documents loaded for the loaded date range (or for the student), ordered by
    ''' ModifiedOnExternal. The grid shows only the subset that FiltraPreenche keeps.
    ''' </summary>
    Private _ListaVendas As New List(Of DocumentoDeVenda)
    Private ListaAlunos As New List(Of DadosAluno)
    Private AlunosServ As New Services.AlunosService
    Private ApiAgenda As AgendaService
    Private _NIFEscola As String = ""
    Private dadosEmail As ExternalServices.Domain.DadosEmailAlunos
    ''' <summary>
    ''' True while PopulateForm runs; TabControl1_Mudou ignores tab changes while it is set.
    ''' </summary>
    Private _InicioC As Boolean = True

    ''' <summary>
    ''' One flag per report tab. Each is set to True whenever documents are reloaded, and cleared by
    ''' VerificaRefreshTabs when that tab gets a full PopulateForm. While False, the tab only
    ''' refreshes its filters.
    ''' </summary>
    Private _NeedRefreshNotasCredito As Boolean = True
    Private _NeedRefreshNotasDebito As Boolean = True
    Private _NeedRefreshLiquidacoes As Boolean = True
    Private _NeedRefreshNotasLancamento As Boolean = True
    Private _NeedRefreshNotasPagamento As Boolean = True
    Private Ent As String = "NIF"
    Private IDUtilizador As String
    ''' <summary>
    ''' Per-e-mail logs from the last background send. ConcluiuEnvioEmails shows the log window and
    ''' reloads data only when this list has entries.
    ''' </summary>
    Private DadosLog As New List(Of GenericLog(Of EnvioDeEmail))
    Private taxaCambio As Double
    Private _ErroBarraProgressoTodasVendas As String = ""
    ''' <summary>
    ''' Documents queued by ConfirmouImprimirTodos for the bulk-print worker
    ''' ExecutarImprimirTodasVendas.
    ''' </summary>
    Private TodosDocumentos As List(Of ExternalServices.Domain.Documento) = New List(Of ExternalServices.Domain.Documento)
    ''' <summary>
    ''' Print options copied from the confirmation dialog into fields so the background workers can
    ''' read them.
    ''' </summary>
    Private FormatoA5 As Boolean = False
    Private ComLogotipo As Boolean = False
    ''' <summary>
    ''' Merged output of the bulk print. It is reset to Nothing at the start of each run and stays
    ''' Nothing if any document fails.
    ''' </summary>
    Private Pdf As Byte()

    Private ConnIdent As String
    ''' <summary>
    ''' E-mail send history keyed by external document id. It drives the "Sim" cell, its red colour
    ''' on errors, its tooltip, and the "not sent by e-mail" filter.
    ''' </summary>
    Private DicIdDocDetalheEnvio As New Dictionary(Of String, DetalhesEnvioDocEmail)

    ''' <summary>
    ''' Dates last handed to the report tabs. Every CarregaDados call updates them, even when no
    ''' reload happens.
    ''' </summary>
    Private _DataDocInicio As DateTime
    Private _DataDocFim As DateTime
    ''' <summary>
    ''' Range actually loaded into _ListaVendas. A non-forced load only reloads when the picked
    ''' range reaches outside it.
    ''' </summary>
    Private _DataFiltroInicio As DateTime
    Private _DataFiltroFim As DateTime
    ''' <summary>
    ''' When greater than zero, the form works in single-student mode: CarregaDados delegates to
    ''' CarregaDadosAluno, and btGerarRefe queries document history.
    ''' </summary>
    Private _IdAluno As Integer
    Private _Utilizador As String = ""
    ''' <summary>
    ''' Ids of documents that have internal observations; used to pick the notes icon instead of the
    ''' import icon in the observations column.
    ''' </summary>
    Private _hashDocsComNotas As New HashSet(Of String)

    ''' <summary>
    ''' External document id mapped to the multibanco reference text shown in the grid. It stays
    ''' empty unless CarregaReferencias runs, which requires a configured multibanco service.
    ''' </summary>
    Private _hashIdsDocsReferencias As New Dictionary(Of String, String)
    ''' <summary>
    ''' Per-document messages and any exception text from the bulk annulment worker, read by
    ''' ConcluiuAnularSelecionados.
    ''' </summary>
    Private _lstResultados As List(Of String)
    Private _erroBarraProgresso As String = ""

    ''' <summary>
    ''' Student NIF mapped to process number. PreencheGridEmails looks it up with the client NIF key
    ''' to fill the process column.
    ''' </summary>
    Private _dcAlunoProcesso As New Dictionary(Of String, String)

    ''' <summary>
    ''' Subject and body for the background e-mail send. SetDataAndCallProgressBar only overwrites
    ''' them with non-empty values, so a blank field in the dialog keeps the previous value.
    ''' </summary>
    Private AssuntoEnvio As String = "Envio de Documentos"
    Private MensagemEnvio As String = ""
    Private EmailDe As String = ""
    ''' <summary>
    ''' Background task that runs ExecutarEnvioEmails; it is also passed into
    ''' DocumentosService.ExecutarEnvioEmails.
    ''' </summary>
    Private TaskEmail As TaskService
    Private PopupMsgProgress As JMensagemProgess

    Public Sub New()
        InitializeComponent()
    End Sub


    ''' <summary>
    ''' Must be called once after construction. The order of steps matters. DadosAcesso and
    ''' ApiAgenda are set before CarregaDados, which needs both. The date pickers are set before
    ''' CarregaDados reads them. The type combo is filled before FiltraPreenche reads its
    ''' SelectedValue. _InicioC brackets the whole setup so that tab changes raised meanwhile are
    ''' ignored.
    ''' </summary>
    Public Sub PopulateForm(LstIdsAgenda As List(Of Integer), DcResponsaveis As Dictionary(Of Integer, Responsavel), inicio As Date, fim As Date, IdAluno As Integer)

        _InicioC = True

        TabNotasPagamento.Visible = False
        ' The payment-notes tab and the option to include credit and payment notes when e-mailing
        ' are shown only for Mozambique NIFs or when SessionHelper.TipoUtilizadorInovar is set;
        ' otherwise the tab stays hidden.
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

        ' Permissions are applied before any data is loaded, so the annul button's visibility is
        ' already settled when the grid first appears.
        ConfiguraPermissoes()
        AlteraNomesControlos()

        ' Exchange rate kept for single-document printing in ConfirmouImprimir.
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

        ' Real-time reference generation is offered only when a multibanco service is configured
        ' and its config object is not an IFTHENPAYConfigNew. The type check builds a throw-away
        ' instance just to compare the types.
        Dim MBService = New ConfigMultibancoService
        Dim iObj As IReferenciasMultibanco = MBService.GetService()
        If iObj IsNot Nothing Then
            ReferãoAtiva = True

            If iObj.GetObjectConfigStruct().GetType() Is New IFTHENPAYConfigNew().GetType() Then
                'não permite gerar referencias em tempo real, apenas com ficheiro
                ReferãoAtiva = False
            End If
        Else
            ReferãoAtiva = False
        End If

        ' When references are off, the hidden reference column's width is added to the name
        ' column, so the grid keeps its overall width.
        If ReferãoAtiva Then
            btGerarRefe.Visible = True
            dgtReferenciaMB.Visible = True
        Else
            'Vou aumentar o espaço para as outras colunas
            dgtNome.Width += dgtReferenciaMB.Width
        End If

        ' Bulk annulment is offered only when SessionHelper.TipoUtilizadorInovar is set,
        ' independently of ConfiguraPermissoes, which controls the single-document button.
        btAnularSelecionados.Visible = SessionHelper.TipoUtilizadorInovar
    End Sub

    Private Sub AlteraNomesControlos()
        ' Both entity columns take the school-specific label from
        ' ApplicationHelper.GetTxtEntidade, so the header matches what the entity column actually
        ' contains.
        Dim TxtEntidade = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)

        dgtContribuinte.HeaderText = TxtEntidade
        dgtEmailsNIF.HeaderText = TxtEntidade
    End Sub

    ''' <summary>
    ''' Rebuilds DGDocumentos from the given list. It first asks the web service for the pending
    ''' amount of every document in one call. It then adds one row per document and stores the
    ''' document in the row Tag, which every later action reads back. Row colours come from
    ''' CalcularCorDaLinha, using the pending amount matched by external id.
    ''' </summary>
    Private Sub PreencheGrid(Lista As List(Of DBASE.Models.Documentos.DocumentoDeVenda))
        ' Loads its own access record into a local that shadows the DadosAcesso field.
        Dim servicoAcesso As New AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        Dim DadosAcesso As AcessoServico = servicoAcesso.Get(1)

        'Para ver se existe anulado ou não
        Dim wsFatDoc As New WsFaturacaoDocumentosV2(DadosAcesso)
        Dim erro As String = ""
        ' One batch request for all ids rather than one per row.
        Dim ValoresPendentes As List(Of ValorPendente) = wsFatDoc.ValorPendente(Lista.Select(Function(x) x.ExternalIDdoc).ToList(), ApplicationHelper.EscolaComProprioPrimavera(SessionHelper.NIFEscola), erro)

        dgImgImprimir.Image = MyResources.GetIcon(MyResourcesIcons.printer)
        Dim ImpImportar As AssemblyResourceHandle = MyResources.GetIcon(MyResourcesIcons.Importar)
        Dim ImgNotas As AssemblyResourceHandle = MyResources.GetIcon(MyResourcesIcons.Notas)
        DGDocumentos.Rows.Clear()
        Dim moeda As String = ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)
        For Each doc As DBASE.Models.Documentos.DocumentoDeVenda In Lista
            Dim ModoPag As String = ""
            ' Only payment mode "DD" shows "Sim" in the direct-debit column; every other mode
            ' leaves the cell blank.
            If doc.ModoPag = "DD" Then
                ModoPag = "Sim"
            End If
            Dim EmailEnviado As String = ""
            Dim tootlipEemail As String = ""
            Dim CorDoEmail As Color = Color.Green
            ' A document with send history shows "Sim". The text turns red when TemErros is set,
            ' and the tooltip shows counts, for example "Nº de envios: 3, Nº de Erros 1" for three
            ' sends with one error.
            If DicIdDocDetalheEnvio.ContainsKey(doc.ExternalIDdoc) Then
                Dim DtlE = DicIdDocDetalheEnvio.Item(doc.ExternalIDdoc)
                EmailEnviado = "Sim"
                If DtlE.TemErros Then
                    CorDoEmail = Color.Red
                End If
                tootlipEemail = "Nº de envios: {0}, Nº de Erros {1}".FormatWith(DtlE.NumEnvios, DtlE.Erros.Count)
            End If

            ' Schools that use the process number as client code show CodEntidade here; all others
            ' show the NIF.
            Dim codEntidade As String = If(ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola), doc.CodEntidade, doc.NIFEntidade)
            Dim ReferenciaMB As String = ""
            If _hashIdsDocsReferencias.ContainsKey(doc.ExternalIDdoc) Then
                ReferenciaMB = _hashIdsDocsReferencias(doc.ExternalIDdoc)
            End If
            ' The values are positional and must follow the grid's column order. The total is
            ' formatted to two decimals plus the currency, for example 12.5 becomes "12.50"
            ' followed by the currency.
            Dim drIndex = DGDocumentos.Rows.Add(doc.GetDescricaoDoc, doc.DataDocumento.Value.ToString("dd-MM-yyyy"), doc.NomeEntidade, codEntidade, ModoPag, doc.Anulado, EmailEnviado, String.Concat(doc.ValorTotal.ToString("0.00"), " ", moeda), ReferenciaMB)

            Dim dr As DataGridViewRow = DGDocumentos.Rows(drIndex)
            dr.Cells(dgImgImprimir.Index).ToolTipText = "Imprimir"
            dr.Cells(colObsInt.Index).ToolTipText = "Adicionar / ver observações internas"
            ' The observations cell shows the notes icon only for documents listed in
            ' _hashDocsComNotas; the rest get the import icon as an "add" prompt.
            If Not _hashDocsComNotas.Contains(doc.ExternalIDdoc) Then
                dr.Cells(colObsInt.Index).Value = ImpImportar
            Else
                dr.Cells(colObsInt.Index).Value = ImgNotas
            End If

            ' The Tag is the link back to the document. Click handlers, selection readers and
            ' e-mail builders all recover the DocumentoDeVenda from it.
            dr.Tag = doc

            dr.Cells(dgtEnviadoEmail.Index).Style.ForeColor = CorDoEmail
            dr.Cells(dgtEnviadoEmail.Index).ToolTipText = tootlipEemail

            Dim DP As ValorPendente = ValoresPendentes.Find(Function(x) x.IDDoc = doc.ExternalIDdoc)
            CalcularCorDaLinha(DGDocumentos.Rows(drIndex), DP, doc)

        Next

        ' Each value is rounded to two decimals with Utils.Arredonda before summing. The total
        ' covers the filtered list, not only the selected rows.
        TxtTotal.Text = Lista.Sum(Function(x) Utils.Arredonda(x.ValorTotal, 2)).ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)
    End Sub

    ''' <summary>
    ''' Chooses a row background from the pending amount. With no pending data, the row keeps its
    ''' default style, even when the document is annulled. An annulled document is struck through
    ''' and greyed before any amount check. Example with total 100: pending 0 gives the settled
    ''' colour, pending 40 gives the partial colour, and pending 100 leaves the default.
    ''' </summary>
    Private Sub CalcularCorDaLinha(dr As DataGridViewRow, pendente As ValorPendente, doc As DBASE.Models.Documentos.DocumentoDeVenda)
        If pendente Is Nothing Then
            Exit Sub
        End If
        If doc.Anulado = True Then
            'Marcar a linha como anulada
            MarcarLinhaComoAnulada(dr)
            Exit Sub
        End If
        If pendente.Pendente = 0 Then
            dr.DefaultCellStyle.BackColor = Color.FromArgb(51, 204, 51)
        ElseIf pendente.Pendente > 0 AndAlso pendente.Pendente < pendente.TotalDocumento Then
            dr.DefaultCellStyle.BackColor = Color.FromArgb(255, 230, 179)
        End If
    End Sub

    ''' <summary>
    ''' Applies strike-through, a grey background and a "Documento anulado" tooltip on the document
    ''' cell.
    ''' </summary>
    Private Sub MarcarLinhaComoAnulada(dr As DataGridViewRow)
        dr.DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Strikeout, GraphicsUnit.Point, CType(0, Byte))
        dr.Cells(dgtDocumento.Index).ToolTipText = "Documento anulado"
        dr.DefaultCellStyle.BackColor = Color.FromArgb(204, 204, 204)
    End Sub

    ''' <summary>
    ''' Rebuilds the e-mails grid with one row per client NIF, as returned by GetListaClientes. That
    ''' call rebuilds and then clears DcDocsCliente as a side effect. Each row's Tag holds the
    ''' DadosCliente.
    ''' </summary>
    Private Sub PreencheGridEmails()

        dgImgEditarEmail.Image = StylerInit.ImgEditCellDG

        Dim dcClientes As Dictionary(Of String, DadosCliente) = GetListaClientes()
        DGEmails.Rows.Clear()
        For Each key As String In dcClientes.Keys

            Dim cliente As DadosCliente = dcClientes(key)

            Dim Emails As String = cliente.Email
            ' Merges the extra address list with the main one. Blank entries are dropped and the
            ' main address is appended if missing. For example, main E1 with list {E2, ""} shows
            ' "E2, E1". If the list has no non-blank entries, only the main address is shown.
            If cliente.ListaEmails IsNot Nothing AndAlso cliente.ListaEmails.Count > 0 Then
                Dim ListaEmails As List(Of String) = cliente.ListaEmails.FindAll(Function(x) Not String.IsNullOrEmpty(x))
                If ListaEmails.Count > 0 Then
                    If Not ListaEmails.Contains(Emails) Then
                        ListaEmails.Add(Emails)
                    End If
                    Emails = String.Join(", ", ListaEmails)
                End If

            End If

            Dim AlunoProcesso As String = ""
            ' The process number is blank when no loaded student has this NIF.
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

        dt.Rows.Add("T", "Todos")
        For Each linha In lstTipoDocs
            dt.Rows.Add(linha.CodTipoDoc, linha.Descr)
        Next

        dt.AcceptChanges()

        Me.CmbTipoVenda.DataSource = dt
        Me.CmbTipoVenda.DisplayMember = "Descricao"
        Me.CmbTipoVenda.ValueMember = "ID"

    End Sub

    ''' <summary>
    ''' Opens the print-options dialog for one document. The dialog's Imprimiu event calls
    ''' ConfirmouImprimir with the chosen via, paper size, logo and e-mail settings.
    ''' </summary>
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

        ' Refreshed here so that ConfirmouImprimir prints with the current rate.
        taxaCambio = ApplicationHelper.TaxaEuroMeticais

        frm.PopulateForm(info.IDdoc, ListaDados)

        AddHandler frm.Imprimiu, AddressOf ConfirmouImprimir

        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Returns clients keyed by NIF. It includes clients of the selected rows and every other
    ''' client in the grid, for the footnote. Because the key is the NIF, a client appearing on
    ''' several documents produces a single entry. DcDocsCliente is rebuilt here and cleared before
    ''' returning.
    ''' </summary>
    Private Function GetListaClientes() As Dictionary(Of String, DadosCliente)
        Dim dcClientes As New Dictionary(Of String, DadosCliente)

        'Um pouco ineficiente mas tenho que reenviar apenas para os selecionados....
        Dim lstIdDocs As HashSet(Of String) = GetHashIdDocsSelecionados()
        'Popula um novo
        PreencheDadosEnvioVendas(True, False)

        Dim listaDocumentos = DcDocsCliente.SelectMany(Function(x) x.Value).ToList

        ' Keeps only the documents whose external id is among the selected rows.
        Dim lstDocs As List(Of ExternalServices.Domain.Documento) = listaDocumentos.FindAll(Function(x) lstIdDocs.Contains(x.IDdoc))
        Dim dcNifCliente As New List(Of String)
        For Each doc As ExternalServices.Domain.Documento In lstDocs
            dcClientes(doc.Cliente.Nif) = doc.Cliente
            dcNifCliente.Add(doc.Cliente.Nif)
        Next

        'Para pessoas sem documentos, para a nota de rodapé
        For Each doc As ExternalServices.Domain.Documento In listaDocumentos
            ' Clients already added from selected documents are skipped, so their entries come
            ' from a selected document.
            If dcNifCliente.Contains(doc.Cliente.Nif) Then
                'Já tem documentos, nao adiciona
                Continue For
            End If

            dcClientes(doc.Cliente.Nif) = doc.Cliente
        Next


        ' Clearing here means any later code reading DcDocsCliente must rebuild it first.
        DcDocsCliente.Clear()
        Return dcClientes
    End Function

    ''' <summary>
    ''' Handler for the print dialog's Imprimiu event. It fetches the PDF, sends it to the browser
    ''' as Documento.pdf and then, if requested, e-mails it to each address in turn.
    ''' </summary>
    Private Sub ConfirmouImprimir(IdDoc As String, TipoDoc As String, IdVia As Integer, EnviarEmail As Boolean, EmailDe As String, LstEmailPara As List(Of String), Assunto As String, Mensagem As String, PapelA5 As Boolean, ComLogotipo As Boolean, NIF As String)

        Dim wsFatDoc As New WsFaturacaoDocumentosV2(DadosAcesso)

        Dim Doc As New ExternalServices.Domain.Documento
        Doc.IDdoc = IdDoc
        Doc.TipoDocumento = TipoDoc
        Doc.Cliente.NIFFaturacao = NIF
        Dim strIBAN As String = Utils.TextoParaIBAN(DadosAcesso)

        Dim erro = ""
        ' Returns Nothing on failure, with the reason in erro; the user is then told to retry and
        ' nothing is sent.
        Dim DocBytes() As Byte = wsFatDoc.ImprimirDocumentos(Doc, PapelA5, ComLogotipo, strIBAN, ConnIdent, IdVia, taxaCambio, erro)
        If DocBytes Is Nothing Then
            MyMsg.W("Erro ao imprimir documento. Por favor aguarde uns segundos e tente novamente. Erro: " & erro)
            Return
        End If

        Dim NomeFicheiro = "Documento.pdf"
        SendFile(DocBytes, NomeFicheiro, [Shared].DownloadContentType.PDF)

        If DocBytes Is Nothing Then
            Exit Sub
        End If

        If EnviarEmail Then
            Try

                ' Sending stops at the first address that fails. Any exception in the loop also
                ' ends it without a message.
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

    ''' <summary>
    ''' Sends one PDF to one address and reports success with a message box. It then logs the
    ''' attempt against the document, taking number and entity from _ListaVendas. If the id is not
    ''' in _ListaVendas, no log is written. The cursor is restored in Finally, so it resets even if
    ''' Utils.EnviaEmail throws.
    ''' </summary>
    Private Function EnviaEmailIndividual(IdDoc As String, Doc() As Byte, EmailDe As String, EmailPara As String, Assunto As String, Mensagem As String) As Boolean

        Dim EmailOk As Boolean

        Me.Cursor = Cursors.WaitCursor

        Dim emailService As New Faturacao.Web.EmailService(dadosEmail)
        Dim resposta As String
        Try
            ' An empty response string means success; any other text is the error shown to the
            ' user and written to the log.
            resposta = Utils.EnviaEmail(Doc, EmailDe, EmailPara, Assunto, Mensagem, "Documento.pdf", DadosAcesso, dadosEmail)
        Finally
            Me.Cursor = Cursors.Default
        End Try

        If resposta = "" Then
            MyMsg.W("Email Enviado")
            EmailOk = True
        Else
            MyMsg.W("Erro ao enviar E-Mail: " & EmailPara & Environment.NewLine & resposta)
            EmailOk = False
        End If

        'Grava Log
        Dim Doc_V As DBASE.Models.Documentos.DocumentoDeVenda = _ListaVendas.Find(Function(x) x.ExternalIDdoc = IdDoc)
        If Doc_V Is Nothing Then
            Return EmailOk
        End If

        ' The log state is "Enviado" exactly when the response was empty.
        Dim EstadoEnvio As String = If(resposta = "", "Enviado", "Não Enviado")

        Dim docEnvioEmail As New DocsEmail() With {.IDDoc = IdDoc, .NumDoc = Doc_V.Numero}
        Dim L As New List(Of DocsEmail)
        L.Add(docEnvioEmail)

        Dim Lservice As New LogsService()
        Dim logEnvBoletim As GenericLog(Of EnvioDeEmail) = Lservice.GravaLogEnvioDocumentoEmail(L, EmailPara, EstadoEnvio, Doc_V.NIFEntidade, Doc_V.NomeEntidade, resposta, IDUtilizador, "JGestaoDocumentos ()=> EnviaEmailIndividual", _Utilizador)

        Return EmailOk
    End Function

    ''' <summary>
    ''' Sends several attachments in one e-mail. It returns an empty string on success, the prefixed
    ''' error text on failure, and a fixed message on exception.
    ''' </summary>
    Private Function EnvioEmailsAnexos(Anexos As List(Of DTOAnexoEmail), EmailDe As String, EmailPara As String, Assunto As String, Mensagem As String) As String
        Dim emailService As New Faturacao.Web.EmailService(dadosEmail)
        Try
            Dim resposta As String = Utils.EnviaEmail(EmailDe, EmailPara, Assunto, Mensagem, Anexos, DadosAcesso, dadosEmail)
            If resposta = "" Then
                Return ""
            Else
                Dim msgRet As String = " Erro ao enviar E-Mail " & Environment.NewLine & resposta
                Return msgRet
            End If

        Catch ex As Exception
            Return "Erro ao enviar E-Mail "
        End Try
    End Function

    Private Sub JGestaoDocumentos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    ''' <summary>
    ''' A forced reload re-queries all data. Refiltering and rebuilding the e-mails grid then bring
    ''' both views up to date.
    ''' </summary>
    Private Sub BtRefrescar_Click(sender As Object, e As EventArgs) Handles BtRefrescar.Click
        CarregaDados(True)
        FiltraPreenche()
        PreencheGridEmails()
    End Sub

    ''' <summary>
    ''' Bound to CellClick despite its name, so it fires on any cell. The annul button is enabled
    ''' for every clicked row that is not annulled. Only the print and observations columns open
    ''' dialogs.
    ''' </summary>
    Private Sub DGDocumentos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGDocumentos.CellClick
        If e.RowIndex < 0 Then
            Return
        End If

        Dim dr As DataGridViewRow = DGDocumentos.Rows(e.RowIndex)

        Dim Doc As DBASE.Models.Documentos.DocumentoDeVenda = TryCast(dr.Tag, DBASE.Models.Documentos.DocumentoDeVenda)
        If Doc Is Nothing Then
            Return
        End If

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

    ''' <summary>
    ''' Callback from JConfirmaEnvioEmail. It copies the dialog choices into fields because the
    ''' background ExecutarEnvioEmails reads them from there. It then starts the send, unless a task
    ''' named "EnviarDocumentosEmail" is already running in TaskService.
    ''' </summary>
    Private Sub SetDataAndCallProgressBar(emailOrigem As String, assunto As String, message As String, viaDocumento As Integer, folhaA5 As Boolean, incluirLogotipo As Boolean)

        IDUtilizador = SessionHelper.PKUtilizador.ToString
        Me.IdVia = viaDocumento
        Me.FormatoA5 = folhaA5
        Me.ComLogotipo = incluirLogotipo
        Me.EmailDe = emailOrigem

        If assunto <> "" Then
            AssuntoEnvio = assunto
        End If


        If message <> "" Then
            MensagemEnvio = message
        End If

        _NIFEscola = SessionHelper.NIFEscola
        ' Ent becomes "Entidade" for schools that use the process number as client code, otherwise
        ' "Nif".
        Ent = "Nif"
        If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(_NIFEscola) Then
            Ent = "Entidade"
        End If

        Dim NomeTarefa As String = "EnviarDocumentosEmail"
        ' Only one e-mail send task may run at a time under this name. A second request is refused
        ' with a message rather than queued.
        If TaskService.IsRunning(NomeTarefa) Then
            MyMsg.W("Neste momento já corre uma tarefa para enviar documentos para E-mail. Por favor tente mais tarde.")
            Return
        End If
        ' ExecutarEnvioEmails runs as the task, and ConcluiuEnvioEmails runs when it finishes.
        TaskEmail = New TaskService
        TaskEmail.RunTask(NomeTarefa, AddressOf ExecutarEnvioEmails, AddressOf ConcluiuEnvioEmails, Nothing)

        'Lancar o Popup com a barra de progresso
        AbreJanelaProgress(NomeTarefa)

    End Sub

    ''' <summary>
    ''' Opens a non-modal progress popup tied to the task name. ConcluiuEnvioEmails closes and
    ''' disposes it.
    ''' </summary>
    Private Sub AbreJanelaProgress(NomeTarefa As String)
        PopupMsgProgress = New JMensagemProgess
        PopupMsgProgress.Text = "Envio de Emails"
        PopupMsgProgress.PopulateForm("A processar o envio de E-mails", NomeTarefa)
        PopupMsgProgress.Show()
    End Sub

    ''' <summary>
    ''' Background body of the e-mail send. DocumentosService.ExecutarEnvioEmails receives the
    ''' grouped DcDocsCliente, the print options and the message texts. The service's error list
    ''' becomes one text block with line breaks, and any exception replaces it with the exception
    ''' text.
    ''' </summary>
    Private Sub ExecutarEnvioEmails()
        ErroBarraProgresso = ""
        DadosLog = New List(Of GenericLog(Of EnvioDeEmail))
        Dim lstErros As New List(Of String)
        Try
            Dim service As New DocumentosService

            Dim resultEnvio As DocumentosService.ResultEnvioEmail
            resultEnvio = service.ExecutarEnvioEmails(DadosAcesso, Me.FormatoA5, Me.ComLogotipo, Me.ConnIdent, Me.IdVia, Me.EmailDe, Me.AssuntoEnvio, Me.MensagemEnvio, dadosEmail, Me.DcDocsCliente, Me.IDUtilizador, _Utilizador, "JGestaoDocumentos ()=> ExecutarEnvioEmails", taxaCambio, TaskEmail)

            lstErros = resultEnvio.Erros
            ' Assigned only when the service call returns. After an exception DadosLog stays empty.
            DadosLog = resultEnvio.LogEmail

            If lstErros.Count > 0 Then
                ErroBarraProgresso = String.Join(vbCrLf, lstErros)
            End If

        Catch ex As Exception
            ErroBarraProgresso = ex.ToString()
        Finally
            ' Runs in Finally, so the task is marked finished even after an exception and a new
            ' send can start.
            SetAsyncTaskAsFinished()
        End Try

    End Sub

    ''' <summary>
    ''' Completion callback. It closes the progress popup, shows any error text, and then, only when
    ''' logs exist, shows them and reloads the documents so the "sent" column reflects the new
    ''' sends.
    ''' </summary>
    Private Sub ConcluiuEnvioEmails()

        If Me.PopupMsgProgress IsNot Nothing Then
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
            CarregaDados(True)
            FiltraPreenche()
        End If

    End Sub

    ' Chave: IdDoc  -  Valor: IdDoc Referencia

    Private Function EmailsValidos(LstDocs As List(Of Documento)) As List(Of String)
        ' Validates the recipients of the given documents for the current school and returns one
        ' message per problem; an empty list means all are valid.
        Return Utils.EmailsValidos(LstDocs, _NIFEscola)
    End Function

    ''' <summary>
    ''' Builds DcDocsCliente from the selected rows, including payment notes and their documents
    ''' when chkIncluirNC_NP is checked. If there are no errors it goes straight to the confirmation
    ''' dialog.
    ''' </summary>
    Private Sub BtEnviarEmail_Click(sender As System.Object, e As System.EventArgs) Handles BtEnviarEmail.Click
        Dim lstErros As List(Of String) = New List(Of String)
        If chkIncluirNC_NP.Checked Then
            lstErros = PreencheDadosEnvioFaturasNotasPagamento(False, True)
        Else
            lstErros = PreencheDadosEnvioVendas(False, True)
        End If
        ' Duplicate messages are removed, so each problem is shown once.
        lstErros = lstErros.Distinct.ToList

        If lstErros.Count > 0 Then
            ' With no valid groups, only the errors are shown. With some valid groups, the user
            ' may continue, and the invalid recipients are then pruned.
            If DcDocsCliente.Count = 0 Then
                'Se não existirem documentos válidos(E-mail) -> mostra todos os erros
                MyMsg.W(String.Join(vbNewLine, lstErros), "Erros")
            Else
                'Tem erros e documentos válidos
                Dim msg As String = "Existe(m) e-mail(s) inválido(s) ou em falta. Verifique o(s) e-mail(s) do(s) destinatário(s) do(s) documento(s) selecionado(s)."
                MyMsg.YN((msg & vbNewLine & "Pretende enviar para os restantes?"), "Erros de Email", Sub() EnviarEmailComOuSemErros(True))
            End If
        Else
            EnviarEmailComOuSemErros(False)
        End If
    End Sub

    ''' <summary>
    ''' With comErros True, it first prunes DcDocsCliente. Blank entries are removed from each
    ''' document's address list, documents whose main e-mail is blank are dropped, and groups left
    ''' empty are removed. It then opens the confirmation dialog with the organisation's default
    ''' subject and message.
    ''' </summary>
    Private Sub EnviarEmailComOuSemErros(comErros As Boolean)
        If (comErros) Then
            Dim keys As List(Of String) = New List(Of String)
            For Each k As String In DcDocsCliente.Keys
                Dim LstDocs = DcDocsCliente(k)
                For Each doc In LstDocs
                    doc.Cliente.ListaEmails.RemoveAll(Function(x) String.IsNullOrEmpty(x))
                Next
                LstDocs.RemoveAll(Function(x) String.IsNullOrEmpty(x.Cliente.Email))
                If LstDocs.Count = 0 Then
                    keys.Add(k)
                End If
            Next
            ' Keys are collected first and removed afterwards, because the dictionary cannot
            ' change while its keys are being enumerated.
            For Each k In keys
                If DcDocsCliente.ContainsKey(k) Then
                    DcDocsCliente.Remove(k)
                End If
            Next

            ' If every group was pruned, nothing is sent and the dialog is not opened.
            If DcDocsCliente.Count = 0 Then
                MyMsg.W("Não existem emails válidos para enviar documentos")
                Return
            End If
        End If

        Dim api As New Faturacao.API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent())
        Dim dadosOrg = api.Get(1)
        Dim mailCfg As String = AcessoServico.GetMail(ConnIdent)
        Dim MsgMailDocsVenda As String = dadosOrg.MsgEmaiDocsVenda
        Dim assuntoMail As String = dadosOrg.AssuntoDocsVenda

        Dim f As JConfirmaEnvioEmail = New JConfirmaEnvioEmail
        ' SetDataAndCallProgressBar is the dialog's callback; it starts the background send.
        f.PopulateForm(mailCfg, assuntoMail, MsgMailDocsVenda, AddressOf SetDataAndCallProgressBar, DcDocsCliente)
        f.ShowDialog()
    End Sub

    ''' <summary>
    ''' Turns grid rows into DocumentoGeral items (flag False) and groups them into DcDocsCliente
    ''' via Utils.GetDadosEnvioEmailDocumentosV2. With VeTodos, every row is taken. With
    ''' ValidaEmail, it returns an error when no group results, or the messages from EmailsValidos.
    ''' Without ValidaEmail, it always returns an empty list.
    ''' </summary>
    Public Function PreencheDadosEnvioVendas(VeTodos As Boolean, ValidaEmail As Boolean) As List(Of String)
        Dim lsErros As List(Of String) = New List(Of String)

        Dim lst As List(Of DocumentoGeral) = New List(Of DocumentoGeral)
        For i = 0 To DGDocumentos.Rows.Count - 1
            Dim row As DataGridViewRow = DGDocumentos.Rows(i)
            ' Three-argument If: a checked row always counts. An unchecked or empty cell counts
            ' only when VeTodos is True.
            Dim SelRow As Boolean = If(row.Cells(dgChkSelDoc.Index).Value, True, VeTodos)
            If SelRow Then
                Dim doc = TryCast(row.Tag, DocumentoDeVenda)
                Dim DocItem = New DocumentoGeral(doc.ExternalIDdoc, doc.CodEntidade, doc.NomeEntidade, doc.NIFEntidade, doc.TipoDoc, doc.TipoDocExternal, doc.Serie, doc.Numero, False)
                lst.Add(DocItem)
            End If
        Next

        'Agrupa todos com mesmos email juntos
        DcDocsCliente = Utils.GetDadosEnvioEmailDocumentosV2(lst, DadosAcesso)
        ' The two messages tell "nothing selected" apart from "selected but no recipients could be
        ' determined".
        If DcDocsCliente.Count = 0 AndAlso ValidaEmail Then
            If lst.Count > 0 Then
                lsErros.Add("Não foi possivel determinar os destinatários de email dos documentos selecionados")
            Else
                lsErros.Add("Não existem documentos selecionados para enviar")
            End If
            Return lsErros
        End If

        If ValidaEmail Then
            Dim lstDocs = DcDocsCliente.SelectMany(Function(x) x.Value).ToList
            lsErros = EmailsValidos(lstDocs)
            If lsErros.Count > 0 Then
                Return lsErros
            End If
        End If

        Return lsErros
    End Function

    ''' <summary>
    ''' Like PreencheDadosEnvioVendas, but it also brings in payment notes. For each selected
    ''' document it asks NotasPagamentoService for notes that reference it. Each note's documents
    ''' are added, followed by the note itself with flag True. Selected documents that no note
    ''' covers are then added alone. Example: selecting F1 and F2, where note N1 covers F1 and F3,
    ''' gives F1, F3, N1, F2.
    ''' </summary>
    Private Function PreencheDadosEnvioFaturasNotasPagamento(veTodos As Boolean, validaEmail As Boolean) As List(Of String)
        Dim lsErros As List(Of String) = New List(Of String)
        Dim lst As List(Of DocumentoGeral) = New List(Of DocumentoGeral)

        Dim listaIdsDocsGeral As New List(Of String)
        Dim lstDocsGeral As New List(Of DocumentoGeral)
        For Each row As DataGridViewRow In DGDocumentos.Rows
            Dim SelRow As Boolean = If(row.Cells(dgChkSelDoc.Index).Value, True, veTodos)
            If SelRow Then
                Dim doc = TryCast(row.Tag, DocumentoDeVenda)
                listaIdsDocsGeral.Add(doc.ExternalIDdoc)
                lstDocsGeral.Add(New DocumentoGeral(doc.ExternalIDdoc, doc.CodEntidade, doc.NomeEntidade, doc.NIFEntidade, doc.TipoDoc, doc.TipoDocExternal, doc.Serie, doc.Numero, False))
            End If
        Next

        Dim hashDocAssociados As New HashSet(Of String)

        If listaIdsDocsGeral.Count > 0 Then
            ' Duplicate ids from the grid are removed before the service call.
            listaIdsDocsGeral = listaIdsDocsGeral.Distinct.ToList
            Dim ServNotaPagamento As New Faturacao.Services.NotasPagamentoService
            Dim GetDocumentosIds = ServNotaPagamento.GetDocumentosIds(listaIdsDocsGeral)


            ' COLOCAR AQUI OS DOCS DAS NOTAS E AS NOTAS DE PAGAMENTO
            For Each np In GetDocumentosIds
                For Each dadosDoc In np.Documentos
                    lst.Add(New DocumentoGeral(dadosDoc.IdDoc, dadosDoc.Entidade, dadosDoc.NomeEntidade, dadosDoc.NIFEntidade, dadosDoc.TipoDoc, dadosDoc.TipoDocExt, dadosDoc.Serie, dadosDoc.Numero, False))
                    hashDocAssociados.Add(dadosDoc.IdDoc)
                Next
                lst.Add(New DocumentoGeral(np.RefIDdoc, np.CodigoCli, np.NomeCliente, np.NifFaturacao, np.RefTipoDoc, np.RefTipoDoc, np.RefSerieDoc, np.RefNumDoc, True))
            Next

            For Each dg As DocumentoGeral In lstDocsGeral
                ' Documents already brought in through a note are not added a second time on their
                ' own.
                If Not hashDocAssociados.Contains(dg.ExternalIDdoc) Then
                    lst.Add(dg)
                End If
            Next

        End If

        'Agrupa todos com mesmos email juntos
        DcDocsCliente = Utils.GetDadosEnvioEmailDocumentosV2(lst, DadosAcesso)
        ' Here a lack of groups always reports "nothing selected", even when rows were selected.
        If DcDocsCliente.Count = 0 AndAlso validaEmail Then
            lsErros.Add("Não existem documentos selecionados para enviar")
            Return lsErros
        End If

        If validaEmail Then
            Dim lstDocs = DcDocsCliente.SelectMany(Function(x) x.Value).ToList
            lsErros = EmailsValidos(lstDocs)
            If lsErros.Count > 0 Then
                Return lsErros
            End If
        End If

        Return lsErros
    End Function

    ''' <summary>
    ''' Opens the internal-observations dialog. When it saves, GravouObs switches that row's icon to
    ''' the notes icon without reloading the grid.
    ''' </summary>
    Private Sub AbreObservacao(IdDoc As String, descrDoc As String, row As DataGridViewRow)
        Dim fo As JObservacoesInternas = New JObservacoesInternas()
        fo.PopulateForm(IdDoc, descrDoc)
        AddHandler fo.GravouDados, Sub() GravouObs(row)
        fo.ShowDialog()
    End Sub

    Private Sub GravouObs(row As DataGridViewRow)
        row.Cells(colObsInt.Index).Value = MyResources.GetIcon(MyResourcesIcons.Notas)
    End Sub

    Private Sub txtCliente_EnterKeyDown(objSender As Object, objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles txtCliente.EnterKeyDown
        FiltraPreenche()
    End Sub

    ''' <summary>
    ''' Applies the filter controls to _ListaVendas in memory and redraws the grid. It does not
    ''' query the server, so it can only narrow within the range CarregaDados loaded. It then
    ''' refreshes the active report tab.
    ''' </summary>
    Private Sub FiltraPreenche()
        Dim TipoVenda As String = CmbTipoVenda.SelectedValue
        Dim txtNome As String = txtCliente.Text.ToUpper

        Dim LstFilter As List(Of DocumentoDeVenda) = _ListaVendas.FindAll(Function(x) x.DataDocumento.Value.Date >= DpDataInicio.Value.Date AndAlso x.DataDocumento.Value.Date <= DpDataFim.Value.Date)
        ' The typed text is upper-cased and then matched with Contains against NomeEntidade as
        ' stored. Empty text keeps every document.
        LstFilter = LstFilter.FindAll(Function(x) String.IsNullOrEmpty(txtNome) OrElse x.NomeEntidade.Contains(txtNome))
        If TipoVenda <> "T" Then
            ' Filters by the selected sale type. Choosing Mensalidade also keeps
            ' Novas_Mensalidades documents; every other type matches only itself.
            LstFilter = LstFilter.FindAll(Function(x) CInt(x.TipoVenda) = CInt(TipoVenda) OrElse (CInt(TipoVenda) = CInt(TipoVendaEnum.Mensalidade) AndAlso CInt(x.TipoVenda) = CInt(TipoVendaEnum.Novas_Mensalidades)))
        End If

        If chkDD.Checked Then
            LstFilter = LstFilter.FindAll(Function(x) x.ModoPag = "DD")
        End If
        ' Keeps documents never sent by e-mail, those with zero sends, and those where every send
        ' failed.
        If chkNaoEnviadosPorEmail.Checked Then
            'Obtem todos os externalIdDoc que não constam no dicionario e adiciona-os
            Dim hashExIdDoc As HashSet(Of String) = New HashSet(Of String)
            For Each doc In LstFilter
                If Not DicIdDocDetalheEnvio.ContainsKey(doc.ExternalIDdoc) Then
                    hashExIdDoc.Add(doc.ExternalIDdoc)
                End If
            Next
            For Each kv As KeyValuePair(Of String, DetalhesEnvioDocEmail) In DicIdDocDetalheEnvio
                Dim det As DetalhesEnvioDocEmail = kv.Value
                Dim key As String = kv.Key

                If det.NumEnvios = 0 Then
                    hashExIdDoc.Add(key)
                    Continue For
                End If

                ' Example: 3 sends with 1 error skips the document, because at least one send
                ' succeeded. 3 sends with 3 errors keeps it.
                If det.Erros.Count < det.NumEnvios Then
                    Continue For
                End If

                hashExIdDoc.Add(key)
            Next
            ' When the set ends up empty, the list is emptied.
            LstFilter = LstFilter.FindAll(Function(x) hashExIdDoc.Contains(x.ExternalIDdoc))
        End If

        PreencheGrid(LstFilter)
        VerificaRefreshTabs()

    End Sub

    ''' <summary>
    ''' Loads documents either for a student (when _IdAluno &gt; 0) or for the date range. The set
    ''' of documents with observations is re-read on every call. A range reload happens when forced,
    ''' when nothing has been loaded yet, or when the picked range reaches outside the loaded one.
    ''' </summary>
    Private Sub CarregaDados(ForceReload As Boolean)
        Dim cfgSrv As New Faturacao.API.V1.APIDocumentoObservacoes(ApplicationHelper.GetCnnStrIdent)
        _hashDocsComNotas = cfgSrv.GetIdsDocComObservacoes

        If _IdAluno > 0 Then
            CarregaDadosAluno(ForceReload)
        Else
            Dim DocService As DocumentosVendaService = New DocumentosVendaService
            Dim DocServGeral As DocumentosGeralService = New DocumentosGeralService

            ' Example: with 01-01 to 31-01 loaded, picking 10-01 to 20-01 skips the reload and
            ' FiltraPreenche just narrows. Picking 15-12 to 20-01 reloads.
            If ForceReload OrElse _LstAgenda Is Nothing OrElse DpDataInicio.Value.Date < _DataFiltroInicio OrElse DpDataFim.Value.Date > _DataFiltroFim Then

                ' Only document types whose code starts with CodDocSD_SE are requested.
                Dim LstTpDocs As List(Of ConfigTipoDoc) = DadosAcesso.TipoDocs.FindAll(Function(x) x.CodTipoDoc.StartsWith(CodDocSD_SE))
                Dim CodTiposDocs As New List(Of String)
                If LstTpDocs.Count > 0 Then
                    CodTiposDocs.AddRange(LstTpDocs.Select(Function(x) x.CodTipoDoc))
                End If

                _LstIdsAgenda = DocServGeral.GetIdsAgendasDocumentosNoPeriodo(DpDataInicio.Value.Date, DpDataFim.Value.Date)

                _ListaVendas = DocService.GetDocumentosAgenda(DpDataInicio.Value.Date, DpDataFim.Value.Date, CodTiposDocs)
                ' Ordered by ModifiedOnExternal, which gives the grid its row order.
                _ListaVendas = _ListaVendas.OrderBy(Function(x) x.ModifiedOnExternal).ToList

                _LstAgenda = ApiAgenda.GetAgendasLstIds(_LstIdsAgenda)

                ' Student data is fetched only for students found in the agendas of the period. If
                ' two students share a NIF, the later one's process number wins.
                Dim lstIdsAlunos As List(Of Integer) = _LstAgenda.Select(Function(x) x.IdAluno).Distinct.ToList
                ListaAlunos = AlunosServ.GetAlunos(lstIdsAlunos, SessionHelper.NIFEscola)

                _dcAlunoProcesso = New Dictionary(Of String, String)
                For Each al In ListaAlunos
                    _dcAlunoProcesso.Item(al.Nif) = al.NumProcesso.ToString
                Next

                ' Every report tab is marked so that it gets a full PopulateForm the next time it
                ' is shown.
                _NeedRefreshNotasCredito = True
                _NeedRefreshNotasDebito = True
                _NeedRefreshLiquidacoes = True
                _NeedRefreshNotasLancamento = True
                _NeedRefreshNotasPagamento = True

                Dim Srv As New Faturacao.Services.FaturacaoService
                ' Send history is re-read with the documents, so the "sent" column and its filter
                ' follow the latest sends.
                DicIdDocDetalheEnvio = Srv.GetDicIdDocDetalhesEnvioEmail

                ' The loaded range is recorded here and compared on the next non-forced call.
                _DataFiltroInicio = DpDataInicio.Value.Date
                _DataFiltroFim = DpDataFim.Value.Date

                Dim servconfig As New ConfigMultibancoService
                'Carregar referencias de MB
                Dim servMBClient = servconfig.GetService
                ' References are loaded only when a multibanco service is configured; otherwise
                ' the previous map is kept.
                If servMBClient IsNot Nothing Then
                    CarregaReferencias()
                End If
            End If

            ' These dates are updated even without a reload, so the report tabs always get the
            ' current picker range.
            _DataDocInicio = DpDataInicio.Value.Date
            _DataDocFim = DpDataFim.Value.Date

            VerificaRefreshTabs()
        End If
    End Sub

    ''' <summary>
    ''' Maps every loaded document's external id to its multibanco reference. It covers all of
    ''' _ListaVendas, not just the filtered rows.
    ''' </summary>
    Private Sub CarregaReferencias()
        Dim lstDocsOrigem As List(Of String) = _ListaVendas.Select(Function(x) x.ExternalIDdoc).Distinct.ToList

        Dim ServRef = New ReferenciasDocService
        _hashIdsDocsReferencias = ServRef.DaDicIdDocReferenciaMBDoDocumento(lstDocsOrigem)


    End Sub

    ''' <summary>
    ''' Only reacts when the combo has focus. Setting DataSource in PreencheComboTipoDocVenda also
    ''' raises this event, and the focus check keeps that from filtering during PopulateForm.
    ''' </summary>
    Private Sub CmbTipoVenda_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbTipoVenda.SelectedValueChanged

        If Not CmbTipoVenda.Focused Then
            Exit Sub
        End If
        FiltraPreenche()
    End Sub

    'Lista de Agendas do Periodo sem Fisico ou Relatorio

    'Lista de Ids de Agenda do Periodo sem Fisico ou Relatorio

    'Dc de Id do Aluno e Responsável

    'Caso seje Inicio dos C não Faz reload das outras TABS

    'Forçar o Recarregamento dos Relatorio de Notas de Credito

    'Forçar o Recarregamento dos Relatorio de Notas de Debito

    'Forçar o Recarregamento dos Relatorio de Liquidacoes

    'Forçar o Recarregamento dos Relatorio de Notas de Lancamentos

    'Forçar o Recarregamento dos Relatorio de Recibos de Pagamento

    'Id de Documento e DAdos de Envio de Email

    Private Sub CarregaDadosAluno(ForceReload As Boolean)

        ' Student-mode load. Documents come from the agenda ids passed to PopulateForm, not from
        ' the pickers, minus receivable types. Documents from the external service for the student
        ' and the student's responsibles in the picked range are then merged in. The reload rule
        ' is the same as in CarregaDados.
        If _LstAgenda Is Nothing OrElse ForceReload OrElse Me.DpDataInicio.Value.Date < Me._DataFiltroInicio OrElse Me.DpDataFim.Value.Date > Me._DataFiltroFim Then

            _LstAgenda = ApiAgenda.GetAgendasLstIds(Me._LstIdsAgenda)

            Dim DocServ As New DocumentosVendaService

            'Regista a Tipologia de Documento que estão na Config do Aluno

            Dim lstTiposDocRec As List(Of ConfigTipoDoc) = Me.DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoDocRec = True)

            Dim LstTipoDocRec As New List(Of String)

            If lstTiposDocRec.Count > 0 Then
                LstTipoDocRec.AddRange(lstTiposDocRec.Select(Function(x) x.CodTipoDoc))
            End If

            'Dc de Documentos de Vendas($Resumo) que é Usado nos DC de Docs de Cliente(Vendas e Pagamentos)
            Me._ListaVendas = DocServ.GetDocumentosAgenda(Me._LstIdsAgenda).FindAll(Function(x) LstTipoDocRec.Contains(x.TipoDoc) = False)
            ' Receivable document types (TipoDocRec) are left out here, and are excluded again
            ' from the history below.
            Me._ListaVendas = Me._ListaVendas.OrderBy(Function(x) x.ModifiedOnExternal).ToList

            Dim LstIdsAlunos As List(Of Integer) = Me._LstAgenda.Select(Function(x) x.IdAluno).Distinct().ToList()
            Me.ListaAlunos = Me.AlunosServ.GetAlunos(LstIdsAlunos, SessionHelper.NIFEscola)

            'Dc de Processos dos Alunos
            Me._dcAlunoProcesso = New Dictionary(Of String, String)
            For Each a As DadosAluno In Me.ListaAlunos
                Me._dcAlunoProcesso.Item(a.Nif) = a.NumProcesso.ToString
            Next

            Me._NeedRefreshNotasCredito = True
            Me._NeedRefreshNotasDebito = True
            Me._NeedRefreshLiquidacoes = True
            Me._NeedRefreshNotasLancamento = True
            Me._NeedRefreshNotasPagamento = True

            Dim FatServ As New Faturacao.Services.FaturacaoService
            Me.DicIdDocDetalheEnvio = FatServ.GetDicIdDocDetalhesEnvioEmail()

            Dim Api As New API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
            Dim Acesso As AcessoServico = Api.Get(1)

            Dim WsDocs As New ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(Acesso)

            Dim msgErro As String = ""

            'Dc de IDs de Documentos Sincronizados da Agenda. Serve para não gravar Docs Duplicados
            Dim IDsDocsAgenda As New HashSet(Of String)(Me._ListaVendas.Select(Function(x) x.ExternalIDdoc).Distinct().ToList(), StringComparer.OrdinalIgnoreCase)

            ' If the student is not among the loaded students, no entity codes are built and the
            ' history merge is skipped.
            Dim aluno As DadosAluno = Me.ListaAlunos.FirstOrDefault(Function(x) x.IdAluno = Me._IdAluno)

            Dim ListaCodEntidades As New List(Of String)

            'Para ir buscar documentos ao Inovar ou ao Sage é preferivel ir pelo CodEntidade
            If aluno IsNot Nothing Then

                ' Under the UsaInovarSIGE or UsaInovar_SAGE settings, the student's entity code
                ' comes from a client lookup by NIF; when that lookup finds nothing, no code is
                ' added. Otherwise the NIF itself is used as the code.
                If Faturacao.Services.FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola) OrElse Faturacao.Services.FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola) Then

                    Dim msgNaoSincronizados As String = ""
                    Dim WsClientes As New ExternalServices.WebServiceFaturacao.Clientes.WsFaturacaoClientes(Me.DadosAcesso)

                    Dim ClienteAluno As ExternalServices.Domain.DadosCliente = WsClientes.GetClienteNif(aluno.Nif, msgNaoSincronizados)

                    If ClienteAluno IsNot Nothing Then
                        ListaCodEntidades.Add(ClienteAluno.CodEntidade)
                    End If

                Else
                    ListaCodEntidades.Add(aluno.Nif)
                End If

                'Codigo entidades dos Responsaveis. Adiciona Também os Documentos de Responsabéis

                Dim ListaCodEntidadesResp As IEnumerable(Of String) = Me.DcResponsaveis.Where(Function(x) x.Value.IdAluno = Me._IdAluno).Select(Function(x) x.Value.Nif)

                ' Responsibles are added by NIF, so documents issued to them also appear for this
                ' student.
                If ListaCodEntidadesResp.Any() Then
                    ListaCodEntidades.AddRange(ListaCodEntidadesResp)
                End If

                'DC de Tipodocs que Contem Docs de Receber. Já forçados que deem erro

                Dim lstTipoDocsException As New List(Of String)
                lstTipoDocsException.AddRange(LstTipoDocRec)

                Dim LstDocsHistorico As New List(Of ExternalServices.Domain.DocumentosHistorico)

                ' History is fetched only when UsaInovar_SAGE is off. Otherwise the list stays
                ' empty and only agenda documents are shown.
                If Faturacao.Services.FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola) = False Then
                    'Carrega os Documentos.
                    'Filtro quando vai buscar só os documentos de Vendas. Ao nivel do Servico

                    LstDocsHistorico = WsDocs.GetDocumentosHistorico(msgErro, New ExternalServices.Domain.DadosFiltro(ListaCodEntidades, Me.DpDataInicio.Value.Date, Me.DpDataFim.Value.Date, False, lstTipoDocsException, Nothing, ExternalServices.Domain.DadosFiltro.DataPesquisa.DataDocumento))

                End If

                'Filtro quando vai buscar só os documentos de Vendas

                Dim LstDocsHistoricoFiltro As List(Of ExternalServices.Domain.DocumentosHistorico) = LstDocsHistorico.FindAll(Function(x) x.TipoDoc Is Nothing OrElse LstTipoDocRec.Contains(x.TipoDoc) = False)

                'DC de DocsHistorico dos DocsCatalogo onde são preenchidos os campos IDdocProcessar e TipoPreco
                Dim DcIdDocsProcessados As New HashSet(Of String)

                'Sera usado para decidir se Vai ou não re-Carregar o DC dos Documentos 
                Dim CarregarDcDocsVenda As Boolean = False

                ' Each history document is added only once and only if the agenda did not already
                ' provide it. The agenda ids are compared case-insensitively, while the ids
                ' processed in this loop are compared exactly.
                For Each DocHistorico As ExternalServices.Domain.DocumentosHistorico In LstDocsHistoricoFiltro

                    'Documento ja Existe
                    If IDsDocsAgenda.Contains(DocHistorico.Iddoc) Then

                        'Está Anulado
                        If DocHistorico.Anulado = True AndAlso DocHistorico.ValorTotal < 0 Then
                            ' For an annulled document with a negative total, the history object's
                            ' total is made positive. Example: -50 becomes 50.
                            DocHistorico.ValorTotal = Math.Abs(DocHistorico.ValorTotal)
                        End If

                        'Continue onde Não Grava Documento. Já existe

                        Continue For
                    End If

                    'Já existe no Servidor 2 , Não grava
                    If DcIdDocsProcessados.Contains(DocHistorico.Iddoc) Then
                        Continue For
                    End If


                    ' Builds a DocumentoDeVenda with local id 0 and the history's type as both
                    ' internal and external type.
                    Dim DocVenda As New DBASE.Models.Documentos.DocumentoDeVenda(0, DocHistorico.Iddoc, DocHistorico.Entidade, DocHistorico.NomeEnt,
                                                                                 DocHistorico.NIF,
                                                                                 DocHistorico.TipoDoc, DocHistorico.TipoDoc,
                                                                                 DocHistorico.Serie, DocHistorico.NumDoc, DocHistorico.DataDoc, DocHistorico.DataVenc, DocHistorico.ValorTotal,
                                                                                 DocHistorico.Anulado,
                                                                                 DocHistorico.CAE, "", DocHistorico.ModoPag, DocHistorico.CondPag,
                                                                                 DocHistorico.DataIntroducao, DocHistorico.DataUltimaActualizacao, 0, "", "", False)

                    'Caso exista forma de Decidir Para que escola é Melhor Opcao passar o Responsavel como Entidade.

                    If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola) Then
                        'Vai Guardar a Entidade Externa Correntamente É preciso para os relatórios
                        DocVenda.NIFEntidade = DocHistorico.Entidade
                    End If

                    CarregarDcDocsVenda = True

                    Me._ListaVendas.Add(DocVenda)

                    'Lista de DC de Id de Documentos processados
                    'Evita gravar mais do que uma vez o mesmo IdDoc na Tabela de Processamento
                    DcIdDocsProcessados.Add(DocVenda.ExternalIDdoc)

                Next

                ' The list is re-sorted only when something was appended, restoring the
                ' ModifiedOnExternal order.
                If CarregarDcDocsVenda Then
                    Me._ListaVendas = Me._ListaVendas.OrderBy(Function(x) x.ModifiedOnExternal).ToList
                End If

            End If

            ' The loaded range is recorded, so a later narrower pick does not reload.
            Me._DataFiltroInicio = Me.DpDataInicio.Value.Date
            Me._DataFiltroFim = Me.DpDataFim.Value.Date

            Dim ConfigMultibancoApi As New ConfigMultibancoService()
            Dim RefMBWayService As ExternalServices.Multibanco.IReferenciasMultibanco = ConfigMultibancoApi.GetService()
            If RefMBWayService IsNot Nothing Then
                CarregaReferencias()
            End If

        End If
        Me._DataDocInicio = Me.DpDataInicio.Value.Date
        Me._DataDocFim = Me.DpDataFim.Value.Date
        VerificaRefreshTabs()
    End Sub

    ''' <summary>
    ''' Sets every row's selection checkbox to the header checkbox state. The grid is hidden during
    ''' the loop and shown again afterwards.
    ''' </summary>
    Private Sub chkSelTodosVendas_Click(sender As Object, e As EventArgs) Handles chkSelTodosVendas.Click

        Me.DGDocumentos.Visible = False

        For i As Integer = 0 To DGDocumentos.Rows.Count - 1 Step +1
            Dim row As Gizmox.WebGUI.Forms.DataGridViewRow = Me.DGDocumentos.Rows(i)
            row.Cells(Me.dgChkSelDoc.Index).Value = Me.chkSelTodosVendas.Checked
        Next

        Me.DGDocumentos.Visible = True


    End Sub

    Private Sub chkDD_Click(sender As Object, e As EventArgs) Handles chkDD.Click

        FiltraPreenche()

    End Sub

    ''' <summary>
    ''' Counts selected rows that hold a document with an external id. A row without both is skipped
    ''' here and also in ConfirmouImprimirTodos. With none, it warns and stops. Otherwise it opens
    ''' the confirmation dialog in print mode, with ConfirmouImprimirTodos as the callback.
    ''' </summary>
    Private Sub BtImprimirTodasVendas_Click(sender As Object, e As EventArgs) Handles BtImprimirTodasVendas.Click

        If Me.DGDocumentos.Rows.Count = 0 Then
            MyMsg.W("Não há documentos para imprimir")
            Exit Sub
        End If

        'Nº de Documentos a Imprimir
        Dim NumDocsImprimir As Integer = 0

        'Validar a grid por causa do documento
        For Each Row As Gizmox.WebGUI.Forms.DataGridViewRow In Me.DGDocumentos.Rows

            Dim checkBoxValue As Boolean = CType(Row.Cells(Me.dgChkSelDoc.Index).Value, Boolean)

            If checkBoxValue = False Then
                'Não é para Processar
                Continue For
            End If

            Dim Doc As DBASE.Models.Documentos.DocumentoDeVenda = TryCast(Row.Tag, DBASE.Models.Documentos.DocumentoDeVenda)

            If Doc Is Nothing Then
                Continue For
            End If

            If String.IsNullOrEmpty(Doc.ExternalIDdoc) Then
                Continue For
            End If
            'Imprime

            NumDocsImprimir += 1

        Next

        If NumDocsImprimir = 0 Then
            MyMsg.W("Não há documentos para imprimir")
            Exit Sub
        End If

        Dim FrmEmailImprimir As New JConfirmaEnvioEmail
        FrmEmailImprimir.PopulateForm(AddressOf ConfirmouImprimirTodos, Me.DcDocsCliente)
        FrmEmailImprimir.ShowDialog()

    End Sub

    Private Sub ConfirmouImprimirTodos(ByVal IdVia As Integer, ByVal folhaA5 As Boolean, incluiLogotipo As Boolean)

        Me.IdVia = IdVia
        Me.FormatoA5 = folhaA5
        Me.ComLogotipo = incluiLogotipo

        'Inicializar a Bar de Progresso

        Me.TodosDocumentos = New List(Of ExternalServices.Domain.Documento)

        For Each Row As Gizmox.WebGUI.Forms.DataGridViewRow In Me.DGDocumentos.Rows

            Dim checkBoxValue As Boolean = CType(Row.Cells(Me.dgChkSelDoc.Index).Value, Boolean)

            If checkBoxValue = False Then
                'Não é para Processar
                Continue For
            End If

            Dim Doc As DBASE.Models.Documentos.DocumentoDeVenda = TryCast(Row.Tag, DBASE.Models.Documentos.DocumentoDeVenda)

            If Doc Is Nothing Then
                Continue For
            End If

            If String.IsNullOrEmpty(Doc.ExternalIDdoc) Then
                Continue For
            End If

            Dim item As ExternalServices.Domain.Documento = New ExternalServices.Domain.Documento
            item.IDdoc = Doc.ExternalIDdoc
            item.TipoDocumento = Doc.TipoDoc
            item.Cliente.NIFFaturacao = Doc.NIFEntidade
            Me.TodosDocumentos.Add(item)

        Next

        If Me.TodosDocumentos.Count = 0 Then
            MyMsg.W("Não há documentos para imprimir")
            Exit Sub
        End If

        Me._NIFEscola = SessionHelper.NIFEscola

        Dim pbar As New TaskBarEx.FrmProgressBar(Guid.NewGuid.ToString, "A processar")
        pbar.Run(Sub() ExecutarImprimirTodasVendas(pbar), Sub() ConcluiuImprimirTodasVendas())
        pbar.ShowDialog()

    End Sub

    ''' <summary>
    ''' Prints each queued document through the web service and merges all PDFs into one.
    ''' </summary>
    Private Sub ExecutarImprimirTodasVendas(pbar As TaskBarEx.FrmProgressBar)

        Me._ErroBarraProgressoTodasVendas = ""

        Me.Pdf = Nothing

        ' The bar has one more step than there are documents; the Finally block always fills it.
        ' Example: 3 documents give a maximum of 4, progress 0, 1, 2, 3, then 4.
        Dim MaxValueProgressBar As Integer = Me.TodosDocumentos.Count + 1

        pbar.SetMinMaxProgressBar(0, MaxValueProgressBar)
        pbar.ReportProgress(0)

        Try
            Dim WsFat As New Faturacao.ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(Me.DadosAcesso)

            If Me.TodosDocumentos.Count > 0 Then

                Dim TextoIban As String = Faturacao.Web.Utils.TextoParaIBAN(DadosAcesso)

                Dim ListaStreamPdf As New List(Of System.IO.Stream)
                Dim i = 0

                For Each Doc As ExternalServices.Domain.Documento In Me.TodosDocumentos

                    Dim MsgErro As String = ""
                    Dim Pdf As Byte() = WsFat.ImprimirDocumentos(Doc, Me.FormatoA5, Me.ComLogotipo, TextoIban, Me.ConnIdent, Me.IdVia, ApplicationHelper.TaxaEuroMeticais, MsgErro)

                    If (Pdf Is Nothing) Then
                        ' The first document that fails aborts the whole batch. No partial PDF is
                        ' produced, and the message reaches the user through
                        ' _ErroBarraProgressoTodasVendas.
                        Throw New Exception("O ocorreu um erro ao imprimir. A impressão será cancelada, por favor tente novamente.")
                    End If

                    Dim stream As System.IO.Stream = New MemoryStream(Pdf)

                    ListaStreamPdf.Add(stream)

                    i += 1
                    pbar.ReportProgress(i)
                Next

                If ListaStreamPdf.Count > 0 Then
                    Me.Pdf = Utils.JuntarVariosPDFsNumSo(ListaStreamPdf)
                End If
            End If
        Catch ex As Exception
            Me._ErroBarraProgressoTodasVendas = ex.Message
        Finally
            pbar.ReportProgress(MaxValueProgressBar)
        End Try

    End Sub

    ''' <summary>
    ''' After an error, only the error is shown. A missing PDF gets a retry warning. Otherwise the
    ''' merged file is sent as Documentos.pdf.
    ''' </summary>
    Private Sub ConcluiuImprimirTodasVendas()

        If Me._ErroBarraProgressoTodasVendas <> "" Then
            Dim Diag As New JAvisos()
            Diag.PopulateForm(New List(Of String) From {Me._ErroBarraProgressoTodasVendas})
            Diag.ShowDialog()
            Exit Sub
        End If

        If Me.Pdf Is Nothing Then
            MyMsg.W("Não foi possivel imprimir o documento. Por favor aguarde uns segundos e tente novamente.")
        Else
            Me.SendFile(Me.Pdf, "Documentos.pdf", DownloadContentType.Pdf)
        End If

    End Sub

    ''' <summary>
    ''' Annuls the document on the current grid row after the checks pass. Unless
    ''' TipoUtilizadorInovar is set, PermitirAnularFASoNoMes restricts annulment to documents dated
    ''' in the current month and year. Example: a document from March of last year is blocked in
    ''' March of this year, because the year differs.
    ''' </summary>
    Private Sub btnAnularDocumento_Click(sender As Object, e As EventArgs) Handles btnAnularDocumento.Click

        Dim LinhaDoc As Gizmox.WebGUI.Forms.DataGridViewRow = Me.DGDocumentos.CurrentRow
        If LinhaDoc Is Nothing Then
            MyMsg.W("Indique o Documento que pretende Anular")
            Exit Sub
        End If

        Dim Doc As DBASE.Models.Documentos.DocumentoDeVenda = TryCast(LinhaDoc.Tag, DBASE.Models.Documentos.DocumentoDeVenda)

        If Doc Is Nothing Then
            MyMsg.W("Não é possivel Anular o Documento.")
            Exit Sub
        End If

        'Parametrizar se é possível anular apenas no mês corrente
        Dim ConfigSrv As New ConfiguracoesGeraisService(ApplicationHelper.CnnIdent)
        Dim config As ExternalServices.Domain.ConfiguracoesGerais = ConfigSrv.GetConfiguracoesGerais()
        If Not SessionHelper.TipoUtilizadorInovar AndAlso (config.PermitirAnularFASoNoMes And (Doc.DataDocumento.Value.Month <> Date.Now.Month OrElse Doc.DataDocumento.Value.Year <> Date.Now.Year)) Then
            MyMsg.W("Não é possivel Anular o Documento. Está fora do mês em que foi faturado")
            Exit Sub
        End If
        VerificaMensagemConfirmacaoAnular(Doc)

    End Sub

    ''' <summary>
    ''' Asks the web service whether the document was already exported to SAF-T. A failed reply
    ''' other than NotFound ends silently with no prompt. NotFound proceeds with whatever Dados
    ''' holds. Both confirmations pass the document to AnularDocumento as state.
    ''' </summary>
    Private Sub VerificaMensagemConfirmacaoAnular(ByVal Doc As DBASE.Models.Documentos.DocumentoDeVenda)

        Dim wsFatDocs As New ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(Me.DadosAcesso)
        Dim resposta As ExternalServices.Domain.APIResponse(Of Boolean) = wsFatDocs.DocumentoExportadoSAFT(Doc.ExternalIDdoc)
        If (Not resposta.Success) Then
            If resposta.StatusCode <> System.Net.HttpStatusCode.NotFound Then
                Return
            End If
        End If
        Dim exportadoSAFT As Boolean = resposta.Dados
        If exportadoSAFT Then
            Dim mensagem As String = "O documento " & Doc.GetDescricaoDoc() & " já foi exportado para SAF-T pelo que deverá ser novamente comunicado à AT através da exportação do ficheiro SAF-T do mês de {0}. Pretende continuar com a anulação?"
            ' The month name of the document date is inserted into the warning about re-submitting
            ' the SAF-T file.
            mensagem = String.Format(mensagem, Utils.NomeDoMes(Doc.DataDocumento.Value.Month))
            MyMsg.YN(mensagem, AddressOf AnularDocumento, Doc)
        Else
            MyMsg.YN("Deseja Anular o Documento " & Doc.GetDescricaoDoc() & " ?", AddressOf AnularDocumento, Doc)
        End If

    End Sub

    ''' <summary>
    ''' Confirmation callback; obj is the document passed to MyMsg.YN.
    ''' </summary>
    Private Sub AnularDocumento(ByVal obj As Object)

        Dim Doc As DBASE.Models.Documentos.DocumentoDeVenda = TryCast(obj, DBASE.Models.Documentos.DocumentoDeVenda)

        If Doc Is Nothing Then
            MyMsg.W("Não é possivel Anular o Documento.")
            Exit Sub
        End If

        ' Refused while documents are being generated from an agenda, as reported by
        ' ApplicationHelper.EstaAGerarDocumentoAgenda.
        If ApplicationHelper.EstaAGerarDocumentoAgenda Then
            MyMsg.W("Não pode continuar porque outro utilizador já está a gerar documentos.")
            Exit Sub
        End If

        Dim wsFat As New ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(DadosAcesso)

        Dim MsgSucesso As String = ""

        _Utilizador = Utils.DaNomeUtilizador()

        ' The remote annulment comes first. The local agenda record is updated only if it
        ' succeeds, and on failure MsgSucesso carries the service's reason.
        Dim SucessoAnulado As Boolean = wsFat.AnulaDoc(Doc.ExternalIDdoc, MsgSucesso)

        Dim MsgAviso As String = ""

        'Se o documento for anulado, é necessário actualizar os documentos da agenda para manter consistência
        If SucessoAnulado Then

            MsgSucesso = "Doc. Anulado"

            Dim DocServ As New Faturacao.DBASE.Services.Documentos.DocumentosVendaService()
            ' If the remote annulment succeeded but the local update failed, the user is warned.
            ' The data is reloaded either way so the row shows as annulled.
            Dim sucessoAnuladoAgenda As Boolean = DocServ.AnulaDocumento(Doc.ExternalIDdoc, _Utilizador)

            'Aqui nao ha nada a fazer
            If Not sucessoAnuladoAgenda Then
                MsgAviso = "O Documento foi anulado, mas um erro impediu de concluir o processo de gravação na agenda onde o documento foi emitido"
                MyMsg.W(MsgAviso)
            End If

            CarregaDados(True)
            FiltraPreenche()

        Else
            MyMsg.W(MsgSucesso)
        End If

        Dim LogServ As New LogsService

        Dim Documento As New Faturacao.ExternalServices.Domain.Documento
        Documento.IDdoc = Doc.ExternalIDdoc
        Documento.Numero = Doc.Numero
        Documento.TipoDocumento = Doc.TipoDoc
        Documento.Serie = Doc.Serie

        ' Written for both outcomes. The detail is the result message and any warning joined with
        ' ":".
        LogServ.GravaLogAnularDocumento(Documento, Me.IDUtilizador, "JGestaoDocumentos ()=> AnularDocumento", MsgSucesso & ":" & MsgAviso, Me._Utilizador)

    End Sub

    ''' <summary>
    ''' Decides whether the single-document annul button is visible. It is forced on when
    ''' TipoUtilizadorInovar is set or the session user id is 5. When no permissions are configured,
    ''' the button's visibility is left untouched. Otherwise it is on if the AnularDocumento
    ''' permission allows it or the user is an administrator, Inovar or services type.
    ''' </summary>
    Public Sub ConfiguraPermissoes() Implements ISecure.ConfiguraPermissoes

        Dim IdUtilizadorSessao As Integer = SessionHelper.PKUtilizador

        If SessionHelper.TipoUtilizadorInovar OrElse IdUtilizadorSessao = 5 Then
            Me.btnAnularDocumento.Visible = True

            Exit Sub
        End If

        If ApplicationHelper.TemPermissoesConfiguradas() = False Then
            Exit Sub
        End If

        'Permissões genéricas
        Dim PermServ As New Faturacao.Services.PermissoesService(ApplicationHelper.GetCnnStrIdent, ApplicationHelper.CnnUtilizadores)
        Dim Rslt As ExternalServices.Domain.FuncionarioPermissoes = PermServ.GetFuncionarioConfiguracoes(IdUtilizadorSessao)

        ' When no AnularDocumento entry exists, the permission counts as not granted.
        Dim Permissao As ExternalServices.Domain.PermissaoFuncionario = Rslt.Permissoes.FirstOrDefault(Function(x) x.Funcionalidade = ExternalServices.Domain.TipoFuncionalidade.AnularDocumento)
        Dim PermiteAnularDocs As Boolean = False
        If Permissao IsNot Nothing Then
            PermiteAnularDocs = Permissao.Permite
        End If

        Me.btnAnularDocumento.Visible = (PermiteAnularDocs OrElse SessionHelper.TipoUtilizadorProgramaAdministrador OrElse SessionHelper.TipoUtilizadorInovar OrElse SessionHelper.TipoUtilizadorServicos)

    End Sub

    ''' <summary>
    ''' A non-forced load reloads only if the picked range goes beyond the loaded one. The e-mails
    ''' grid and the documents grid are then rebuilt from the data.
    ''' </summary>
    Private Sub btnFiltar_Click(sender As Object, e As EventArgs) Handles btnFiltar.Click

        Me.CarregaDados(False)
        'Validacao se Processa ou não email. Depois de ter DC's Carregados
        Me.PreencheGridEmails()
        Me.FiltraPreenche()

    End Sub

    ''' <summary>
    ''' The tab handler is attached at Load rather than in the designer; _InicioC still guards it
    ''' while PopulateForm runs.
    ''' </summary>
    Private Sub JGestaoDocumentos_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        AddHandler TabControl1.SelectedIndexChanged, AddressOf TabControl1_Mudou

    End Sub

    Private Sub TabControl1_Mudou(sender As Object, e As EventArgs)

        If _InicioC Then
            Exit Sub
        End If

        VerificaRefreshTabs()

    End Sub

    ''' <summary>
    ''' Works only on the selected tab. For a report tab flagged by the last reload, it runs a full
    ''' PopulateForm with the agendas, responsibles and dates, and clears the flag. When unflagged,
    ''' the tab only re-applies the name and date filters. The e-mails tab is rebuilt every time.
    ''' </summary>
    Private Sub VerificaRefreshTabs()
        If (Me.TabControl1.SelectedItem Is Me.TabNotasCred) Then

            If _NeedRefreshNotasCredito Then
                _NeedRefreshNotasCredito = False
                Me.ConsultaNotasCredito1.PopulateForm(DadosAcesso, _LstAgenda, DcResponsaveis, txtCliente.Text, _DataDocInicio, _DataDocFim)
                Exit Sub
            Else
                Me.ConsultaNotasCredito1.RefrescaDadosRelatorioFiltros(txtCliente.Text, _DataDocInicio, _DataDocFim)
            End If

        End If

        If (Me.TabControl1.SelectedItem Is Me.TabNotasDebito) Then

            If _NeedRefreshNotasDebito Then
                _NeedRefreshNotasDebito = False
                Me.ConsultaNotasDebito1.PopulateForm(DadosAcesso, _LstAgenda, DcResponsaveis, txtCliente.Text, _DataDocInicio, _DataDocFim)
                Exit Sub
            Else
                Me.ConsultaNotasDebito1.RefrescaDadosRelatorioFiltros(txtCliente.Text, _DataDocInicio, _DataDocFim)
            End If

        End If

        If (Me.TabControl1.SelectedItem Is Me.TabLiquidacoes) Then

            If _NeedRefreshLiquidacoes Then
                _NeedRefreshLiquidacoes = False
                Me.ConsultaLiquidacoes1.PopulateForm(DadosAcesso, _LstAgenda, DcResponsaveis, txtCliente.Text, _DataDocInicio, _DataDocFim)
                Exit Sub
            Else
                Me.ConsultaLiquidacoes1.RefrescaDadosRelatorioFiltros(txtCliente.Text, _DataDocInicio, _DataDocFim)
            End If

        End If

        If (Me.TabControl1.SelectedItem Is Me.TabNotasLan) Then

            If _NeedRefreshNotasLancamento Then
                _NeedRefreshNotasLancamento = False
                Me.ConsultaNotasLancamento1.PopulateForm(DadosAcesso, _LstAgenda, DcResponsaveis, txtCliente.Text, _DataDocInicio, _DataDocFim)
                Exit Sub
            Else
                Me.ConsultaNotasLancamento1.RefrescaDadosRelatorioFiltros(txtCliente.Text, _DataDocInicio, _DataDocFim)
            End If

        End If

        If (Me.TabControl1.SelectedItem Is Me.TabNotasPagamento) Then

            If _NeedRefreshNotasPagamento Then
                _NeedRefreshNotasPagamento = False
                Me.ConsultaNotasPagamento1.PopulateForm(DadosAcesso, _LstAgenda, DcResponsaveis, txtCliente.Text, _DataDocInicio, _DataDocFim)
                Exit Sub
            Else
                Me.ConsultaNotasPagamento1.RefrescaDadosRelatorioFiltros(txtCliente.Text, _DataDocInicio, _DataDocFim)
            End If

        End If


        If (Me.TabControl1.SelectedItem Is Me.TabEmails) Then

            PreencheGridEmails()

        End If

    End Sub

    ''' <summary>
    ''' Collects the external ids of the checked rows. CBool turns an unset checkbox value into
    ''' False, so such rows are skipped.
    ''' </summary>
    Public Function GetHashIdDocsSelecionados() As HashSet(Of String)

        Dim lst As New HashSet(Of String)

        For Each dvGridRow As Gizmox.WebGUI.Forms.DataGridViewRow In DGDocumentos.Rows

            Dim bSel As Boolean = CBool(dvGridRow.Cells(dgChkSelDoc.Index).Value)

            If bSel Then

                Dim dvRowDoc As DocumentoDeVenda = TryCast(dvGridRow.Tag, DocumentoDeVenda)
                lst.Add(dvRowDoc.ExternalIDdoc)

            End If

        Next

        Return lst

    End Function

    ''' <summary>
    ''' Same selection rule as GetHashIdDocsSelecionados, but it returns the documents from the row
    ''' Tags in grid order.
    ''' </summary>
    Public Function GetDocumentosSelecionados() As List(Of DocumentoDeVenda)

        Dim lst As New List(Of DocumentoDeVenda)

        For Each dvGridRow As Gizmox.WebGUI.Forms.DataGridViewRow In DGDocumentos.Rows

            Dim bSel As Boolean = CBool(dvGridRow.Cells(dgChkSelDoc.Index).Value)

            If bSel Then

                Dim dvRowDoc As DocumentoDeVenda = TryCast(dvGridRow.Tag, DocumentoDeVenda)
                lst.Add(dvRowDoc)

            End If

        Next

        Return lst

    End Function

    ''' <summary>
    ''' Returns the documents of every grid row, checked or not, in grid order.
    ''' </summary>
    Public Function GetDocumentosDaGrid() As List(Of DocumentoDeVenda)

        Dim lst As New List(Of DocumentoDeVenda)

        For Each dvGridRow As Gizmox.WebGUI.Forms.DataGridViewRow In DGDocumentos.Rows


            Dim dvRowDoc As DocumentoDeVenda = TryCast(dvGridRow.Tag, DocumentoDeVenda)
            lst.Add(dvRowDoc)

        Next

        Return lst

    End Function

    ''' <summary>
    ''' Opens the multibanco reference window for the sale-type documents in the grid that have an
    ''' external id. The whole grid is used, not only the checked rows. Only in student mode is
    ''' their history fetched first; otherwise the window receives Nothing.
    ''' </summary>
    Private Sub btGerarRefe_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btGerarRefe.Click

        Dim tiposDoc As HashSet(Of String) = DadosAcesso.GetTiposDocs(New List(Of TipoDoc) From {TipoDoc.Venda})

        Dim lstDocsSelecionados As List(Of DocumentoDeVenda) = Me.GetDocumentosDaGrid.FindAll(Function(x) tiposDoc.Contains(x.TipoDoc) AndAlso Not String.IsNullOrEmpty(x.ExternalIDdoc))

        Dim lstDocumentoFromWebSeltaLor As List(Of DocumentosHistorico) = Nothing


        If _IdAluno > 0 Then

            ' In student mode with no qualifying documents, an empty list is passed instead of
            ' Nothing.
            If lstDocsSelecionados.Count = 0 Then

                lstDocumentoFromWebSeltaLor = New List(Of DocumentosHistorico)

            Else

                Dim lstIdDocs = (From c In lstDocsSelecionados
                                Select c.ExternalIDdoc).Distinct.ToList
                ' The filter has no entity codes and names the document ids and sale types
                ' directly.
                Dim dadosFiltroConsultaUtentes As New DadosFiltro(New List(Of String), True, tiposDoc.ToList, lstIdDocs)


                Dim webServicesDocumentos1 As New WsFaturacaoDocumentosV2(DadosAcesso)
                Dim stErro As String = ""
                lstDocumentoFromWebSeltaLor = webServicesDocumentos1.GetDocumentosHistorico(stErro, dadosFiltroConsultaUtentes)

            End If

        End If

        Dim frm As New JDocumentosReferMultibanco
        frm.PopulateForm(DadosAcesso, lstDocumentoFromWebSeltaLor)
        frm.ShowDialog()

    End Sub

    ''' <summary>
    ''' Asks for confirmation and then annuls every checked row in the background.
    ''' </summary>
    Private Sub btAnularSelecionados_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btAnularSelecionados.Click

        Dim lstsel As List(Of DocumentoDeVenda) = GetDocumentosSelecionados()
        If lstsel.Count = 0 Then
            MyMsg.W("Indique os documentos que pretende anular")
            Exit Sub
        End If

        MyMsg.YN("Deseja Anular o documentos selecionados?", Sub() Me.AnularDocumentosSel(lstsel))

    End Sub


    Private Sub AnularDocumentosSel(ByVal lstDoc As List(Of DocumentoDeVenda))

        ' Same guard as AnularDocumento: nothing starts while documents are being generated from
        ' an agenda.
        If ApplicationHelper.EstaAGerarDocumentoAgenda Then

            Dim stAvisoAGerar = "Não pode continuar porque outro utilizador já está a gerar documentos."
            MyMsg.W(stAvisoAGerar)
            Exit Sub

        End If

        Me._Utilizador = Utils.DaNomeUtilizador()
        Dim bEnviarCopiaResponsavel = Not FaturacaoService.UsaDalraBex(SessionHelper.NIFEscola)

        Dim frmPBarr = New TaskBarEx.FrmProgressBar(Guid.NewGuid.ToString, "A processar")

        ' ExecutarAnularDocumentosSel runs under a modal progress window, and
        ' ConcluiuAnularSelecionados runs afterwards.
        frmPBarr.Run(Sub() Me.ExecutarAnularDocumentosSel(lstDoc, frmPBarr), Sub() Me.ConcluiuAnularSelecionados())

        frmPBarr.ShowDialog()

    End Sub


    ''' <summary>
    ''' Annuls each document remotely and then locally, in the same order as AnularDocumento. It
    ''' collects a message for every remote failure or local-update failure and writes one log per
    ''' document. An exception stops the remaining documents, and its text goes to
    ''' _erroBarraProgresso.
    ''' </summary>
    Private Sub ExecutarAnularDocumentosSel(ByVal lstDocsSelecionados As List(Of DocumentoDeVenda), ByVal pbar As FrmProgressBar)

        Me._erroBarraProgresso = ""

        ' One extra step is reserved and filled in Finally. Example: 2 documents give a maximum of
        ' 3.
        Dim total As Integer = lstDocsSelecionados.Count + 1
        pbar.SetMinMaxProgressBar(0, total)
        pbar.ReportProgress(0)

        Me._lstResultados = New List(Of String)


        Try

            Dim webServicesDocumentos1 As New WsFaturacaoDocumentosV2(DadosAcesso)
            Dim docsService As New DocumentosVendaService
            Dim logsService1 As New LogsService
            Dim stMsg As String
            Dim bRes As Boolean
            Dim progresso As Integer = 0
            For Each dvDoc As DocumentoDeVenda In lstDocsSelecionados

                stMsg = ""
                bRes = webServicesDocumentos1.AnulaDoc(dvDoc.ExternalIDdoc, stMsg)

                Dim errLocal As String = ""
                If bRes Then
                    stMsg = "Doc. Anulado"
                    Dim bAnuladoLocal As Boolean = docsService.AnulaDocumento(dvDoc.ExternalIDdoc, Me._Utilizador)
                    If Not bAnuladoLocal Then
                        errLocal = String.Format("O Documento {0} foi anulado, mas um erro impediu de concluir o processo de gravação na agenda onde o documento foi emitido", dvDoc.GetDescricaoDoc)
                        Me._lstResultados.Add(errLocal)
                    End If

                Else
                    ' A failure message reads "description - reason", using the reason returned by
                    ' the service.
                    Me._lstResultados.Add(String.Format("{0} - {1}", dvDoc.GetDescricaoDoc, stMsg))
                End If

                Dim docParaLog As New Faturacao.ExternalServices.Domain.Documento
                docParaLog.IDdoc = dvDoc.ExternalIDdoc
                docParaLog.Numero = dvDoc.Numero
                docParaLog.TipoDocumento = dvDoc.TipoDoc
                docParaLog.Serie = dvDoc.Serie

                logsService1.GravaLogAnularDocumento(docParaLog, IDUtilizador, "JGestaoDocumentos ()=> AnularDocumento", String.Concat(stMsg, ":", errLocal), Me._Utilizador)

                progresso += 1
                pbar.ReportProgress(progresso)

            Next

        Catch ex As Exception

            Me._erroBarraProgresso = ex.ToString

        Finally
            pbar.ReportProgress(total)

        End Try

    End Sub

    ''' <summary>
    ''' Shows the exception text and the per-document messages, if any, in separate dialogs. It then
    ''' always reloads and refilters, so annulled documents appear struck through.
    ''' </summary>
    Private Sub ConcluiuAnularSelecionados()

        If Me._erroBarraProgresso <> "" Then
            Dim frmDadosErro As New JAvisos
            frmDadosErro.PopulateForm(New List(Of String) From {Me._erroBarraProgresso})
            frmDadosErro.ShowDialog()
        End If

        If Me._lstResultados.Count > 0 Then

            Dim jAv As New JAvisos
            jAv.PopulateForm(Me._lstResultados)
            jAv.ShowDialog()

        End If

        CarregaDados(True)

        FiltraPreenche()

    End Sub



#Region "Tab Emails "

    ''' <summary>
    ''' Only reacts when the checkbox has focus, so only a user click triggers a refilter.
    ''' </summary>
    Private Sub chkNaoEnviadosPorEmail_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkNaoEnviadosPorEmail.CheckedChanged

        If Not chkNaoEnviadosPorEmail.Focused Then Exit Sub
        FiltraPreenche()

    End Sub

#End Region



    ''' <summary>
    ''' Exports the e-mails grid as it stands (process, name, entity, addresses) to an Excel 2007
    ''' workbook, downloaded as Emails.xlsx. Column titles are the grid header texts, so they follow
    ''' the entity label set in AlteraNomesControlos.
    ''' </summary>
    Private Sub BtExportarDados_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtExportarDados.Click
        'Exportar para excel
        Dim dtExport As New DataTable
        dtExport.Columns.Add(dgtEmailProcesso.HeaderText, GetType(String))
        dtExport.Columns.Add(dgtEmailNome.HeaderText, GetType(String))
        dtExport.Columns.Add(dgtEmailsNIF.HeaderText, GetType(String))
        dtExport.Columns.Add(dgtEmail_endereco.HeaderText, GetType(String))
        dtExport.AcceptChanges()

        For Each dgRow As DataGridViewRow In DGEmails.Rows

            dtExport.Rows.Add(CStr(dgRow.Cells(dgtEmailProcesso.Index).Value),
                            CStr(dgRow.Cells(dgtEmailNome.Index).Value),
                            CStr(dgRow.Cells(dgtEmailsNIF.Index).Value),
                            CStr(dgRow.Cells(dgtEmail_endereco.Index).Value))

        Next

        Dim bytes = Faturacao.Helpers.Utils.ExportToNewByteArrayExcel2007(dtExport)
        MyBase.SendFile(bytes, "Emails.xlsx", MilaLia.Core.[Shared].DownloadContentType.Attachment)
    End Sub

End Class
