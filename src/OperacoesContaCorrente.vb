' Lets a user settle a chosen customer's pending current-account documents by issuing a
' receipt-type document through the billing web service. PopulateForm must run first, because it
' loads the access data, the payment modes and the combo boxes that every later handler reads.
' Picking a customer loads that customer's pending documents into DGPendentes through BtRefrescar,
' and ticking rows updates the running total. BtGravar_Click validates the choices and calls
' CriarRecibo, which builds LstDoc and hands off to callprogressbar. Executar then runs under a
' progress form and records outcomes in ListaResultados, which ConcluirTarefa shows before
' reloading the pending list.
Imports System.ComponentModel
Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Data
Imports System.Drawing
Imports Gizmox.WebGUI.Forms
Imports Gizmox.WebGUI.Common.Resources
Imports Faturacao.ExternalServices
Imports Faturacao.DBASE.Services.Documentos
Imports MilaLia.Core.Extensions
Imports MilaLia.Core.Extensions.Collections
Imports Faturacao.ExternalServices.WebServiceFaturacao
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.DBASE
Imports Faturacao.DBASE.Services.Multibanco
Imports Faturacao.ExternalServices.WebServiceFaturacao.Clientes
Imports Faturacao.API.V1
Imports TaskBarEx

Partial Public Class OperacoesContaCorrente
    Inherits MilaLia.Core.Web.UserControlBase

    ''' <summary>
    ''' Used only in PopulateForm to build the service that loads DadosAcesso.
    ''' </summary>
    Dim CnnIdent As String = ""
    ''' <summary>
    ''' Access configuration loaded once in PopulateForm. Its TipoDocs list backs every
    ''' document-type lookup in this control, and it is passed to each web service. When the lookup
    ''' returns Nothing, an empty AcessoServico takes its place, so later member access never starts
    ''' from Nothing.
    ''' </summary>
    Private DadosAcesso As AcessoServico
    ''' <summary>
    ''' Outcomes of a single run: recreated in CriarRecibo, filled by Executar and shown by
    ''' ConcluirTarefa.
    ''' </summary>
    Private ListaResultados As New List(Of ResultadosFaturacao)
    Dim EmailDaEscola As String = ""
    Private _ErroBarraProgresso As String = ""
    ''' <summary>
    ''' Nothing until EscolheuCliente runs. ConcluirTarefa resets it to Nothing when the customer
    ''' has no pending documents left.
    ''' </summary>
    Private ClienteEscolhido As Domain.DadosCliente
    ''' <summary>
    ''' Holds either only the chosen customer's documents (after BtRefrescar) or every customer's
    ''' documents (after ConcluirTarefa), so readers filter it by Nif when they need one customer.
    ''' </summary>
    Private ListaPendentes As New List(Of Domain.DocumentosPendentes)
    ''' <summary>
    ''' Payment mode code captured by CriarRecibo and read by callprogressbar and Executar. It stays
    ''' empty when no mode is selected, as happens for advance receipts and invoice-receipts.
    ''' </summary>
    Private ModoPag As String = ""
    ''' <summary>
    ''' Documents settled in the current run. CriarRecibo builds it, and it is cleared after the
    ''' result dialog and on every refresh.
    ''' </summary>
    Private LstDoc As New List(Of Domain.Documento)
    ''' <summary>
    ''' Documents that belong to agendas, reloaded on each customer pick. While it is Nothing,
    ''' PreencheGrid marks no row as agenda-owned.
    ''' </summary>
    Private LstPendentesAgendas As List(Of Models.Documentos.DocumentoDeVenda)
    ''' <summary>
    ''' Series, document type and date are captured from the controls before the progress form
    ''' starts, so Executar works from these copies rather than reading the controls.
    ''' </summary>
    Private _serieDoc As String
    Private TipoDoc As String = ""
    Private Angola As Boolean = False
    Private ListaModosPagamento As New List(Of Domain.ModosPagamento)
    ''' <summary>
    ''' Mode codes that, for Angola, are the only modes offered for receipts and CTSIMP credit notes
    ''' and the only ones that carry a bank account. VerificaModoPagContaBancaria also uses them in
    ''' every country to require an account on receipts.
    ''' </summary>
    Private ModoPagContaCaixaGalnozo As New List(Of String)({"MB", "RPT"})
    ''' <summary>
    ''' Its MovsBanc list maps a payment mode to a default bank account, which MudaVisibilidadeConta
    ''' preselects.
    ''' </summary>
    Private _confGeral As Domain.ConfiguracoesGerais
    ''' <summary>
    ''' Gates the whole bank-account feature: the combo is filled, the panel is shown and the
    ''' account is validated only when this is True.
    ''' </summary>
    Private _temAcessoContasCaixa As Boolean = False
    ''' <summary>
    ''' The user id and name are captured in callprogressbar and used for logging and for the
    ''' document's user field.
    ''' </summary>
    Dim IDUtilizador As String
    Dim Utilizador As String
    Dim _DataDoc As DateTime

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Call order matters here. Payment modes are loaded before FiltraModosPag runs, and cmbTipoDoc
    ''' is filled before the mode and series combos because both read its SelectedValue. The account
    ''' combo is bound before PreencheComboModoPagamento, because that method ends in EscolheModo
    ''' and MudaVisibilidadeConta, which may preselect an account.
    ''' </summary>
    Public Sub PopulateForm(ByVal EmailEscola As String)
        CnnIdent = ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString
        Dim ServicoAcesso As New API.V1.AcessoAoServico(CnnIdent)
        DadosAcesso = ServicoAcesso.Get(1)
        If DadosAcesso Is Nothing Then DadosAcesso = New AcessoServico

        Angola = ApplicationHelper.IsNIFAngola(SessionHelper.NIFEscola)
        _temAcessoContasCaixa = ApplicationHelper.TemAcessoContasCaixa(SessionHelper.NIFEscola)
        EmailDaEscola = EmailEscola
        _confGeral = (New Faturacao.Services.ConfiguracoesGeraisService(ApplicationHelper.GetCnnStrIdent)).GetConfiguracoesGerais

        CarregaModosPagamento()

        PreencheComboTipoDoc()
        Dim Lista = FiltraModosPag()
        PreencheComboContaBancaria()
        PreencheComboModoPagamento(Lista)
        PreencheComboSerie()

        AlteraNomesControlos()

        ' The refresh button shows only its icon.
        BtRefrescar.Text = ""
        BtRefrescar.Image = MyResources.GetIcon(MyResourcesIcons.Refrescar)
    End Sub

    Private Sub AlteraNomesControlos()
        ' The entity label returned for the school's NIF serves as both the grid column header and
        ' the NIF field label.
        Dim NomeEntidade As String = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
        dgtContribuinte.HeaderText = NomeEntidade
        lblNIF.Text = NomeEntidade
    End Sub

    ''' <summary>
    ''' Order of items: receipts first, then invoice-receipts (Angola or advances access, never for
    ''' IsNIFDorbezo), then CTSIMP credit notes (never for IsNIFDorbezo), then advance receipts.
    ''' The first receipt type becomes the default.
    ''' </summary>
    Private Sub PreencheComboTipoDoc()
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()

        ' Receipts and CTSIMP credit notes are fetched together and split below, so receipts are
        ' added first and the credit notes only after the invoice-receipts.
        Dim TiposDocs = DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = ExternalServices.TipoDoc.Recibos OrElse x.TipoIdent = ExternalServices.TipoDoc.NotaDeCreditoCTSIMP)
        Dim TiposDocsIginaisRecibos = TiposDocs.FindAll(Function(x) x.TipoIdent = ExternalServices.TipoDoc.Recibos)
        Dim ValorPorDefeito As String = Nothing
        For Each Item In TiposDocsIginaisRecibos
            dt.Rows.Add(Item.CodTipoDoc, Item.Descr)
            ' Only the first receipt type becomes the default. With no receipt types,
            ' SelectedValue is not set here.
            If ValorPorDefeito Is Nothing Then
                ValorPorDefeito = Item.CodTipoDoc
            End If
        Next

        If Angola OrElse ApplicationHelper.TemAcessoAdiantamentos(SessionHelper.NIFEscola, DadosAcesso) Then
            If Not ApplicationHelper.IsNIFDorbezo(SessionHelper.NIFEscola) Then
                Dim TiposDocsFaturasRecibo = DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = ExternalServices.TipoDoc.FacturasRecibo)
                For Each Item In TiposDocsFaturasRecibo
                    dt.Rows.Add(Item.CodTipoDoc, Item.Descr)
                Next
            End If
        End If

        If Not ApplicationHelper.IsNIFDorbezo(SessionHelper.NIFEscola) Then
            Dim TiposDocsIginaisNC = TiposDocs.FindAll(Function(x) x.TipoIdent = ExternalServices.TipoDoc.NotaDeCreditoCTSIMP)
            For Each Item In TiposDocsIginaisNC
                dt.Rows.Add(Item.CodTipoDoc, Item.Descr)
            Next
        End If

        Dim TiposDocsAdiantamentos = DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = ExternalServices.TipoDoc.RecibosDeAdiantamento)
        For Each Item In TiposDocsAdiantamentos
            dt.Rows.Add(Item.CodTipoDoc, Item.Descr)
        Next

        cmbTipoDoc.DisplayMember = "Descricao"
        cmbTipoDoc.ValueMember = "ID"
        cmbTipoDoc.DataSource = dt

        If ValorPorDefeito IsNot Nothing Then
            cmbTipoDoc.SelectedValue = ValorPorDefeito
        End If


    End Sub

    ''' <summary>
    ''' Fetches every payment mode once. A service error text is shown as a warning but does not
    ''' stop loading, and a Nothing result becomes an empty list so FiltraModosPag and
    ''' MudaVisibilidadeConta can still search it.
    ''' </summary>
    Private Sub CarregaModosPagamento()
        Dim ServDocs As New ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(DadosAcesso)
        Dim Erro As String = ""
        ListaModosPagamento = ServDocs.GetModosPagamento(Erro)
        If Erro <> "" Then MyMsg.W(Erro)
        If ListaModosPagamento Is Nothing Then ListaModosPagamento = New List(Of Domain.ModosPagamento)
    End Sub

    ''' <summary>
    ''' Binds the modes with ID = CodMov and the text "CodMov - Desc", so a mode with CodMov "MB"
    ''' and Desc "X" shows as "MB - X". It then calls EscolheModo to pick a default for the current
    ''' document type. A Nothing list binds an empty table.
    ''' </summary>
    Private Sub PreencheComboModoPagamento(ByVal ListaModos As List(Of Domain.ModosPagamento))
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()
        If ListaModos Is Nothing Then
            ListaModos = New List(Of Domain.ModosPagamento)
        End If
        For Each Item In ListaModos
            dt.Rows.Add(Item.CodMov, Item.CodMov & " - " & Item.Desc)
        Next
        dt.AcceptChanges()
        CmbModoPag.DataSource = dt
        CmbModoPag.DisplayMember = "Descricao"
        CmbModoPag.ValueMember = "ID"
        EscolheModo()
    End Sub

    ''' <summary>
    ''' Picks the default mode. For Angola it uses "NUM" when the type code is "REC" and "MB"
    ''' otherwise; elsewhere it always uses "NUM". For advance receipts and invoice-receipts the
    ''' selection is cleared and the combo hidden, and BtGravar_Click relies on this when it skips
    ''' the mode check for those types.
    ''' </summary>
    Private Sub EscolheModo()
        Dim TipoDocEscolhido = CStr(cmbTipoDoc.SelectedValue)

        Dim Td = DadosAcesso.TipoDocs.Find(Function(x) x.CodTipoDoc = TipoDocEscolhido)
        ' An unknown or empty type selection leaves both the mode selection and the panels as they
        ' are.
        If Td Is Nothing Then
            Exit Sub
        End If

        If Angola Then
            If TipoDocEscolhido = "REC" Then
                CmbModoPag.SelectedValue = "NUM"
            Else
                CmbModoPag.SelectedValue = "MB"
            End If
        Else
            CmbModoPag.SelectedValue = "NUM"
        End If
        CmbModoPag.Visible = True
        lblModoPag.Visible = True
        If Td.TipoIdent = ExternalServices.TipoDoc.RecibosDeAdiantamento OrElse Td.TipoIdent = ExternalServices.TipoDoc.FacturasRecibo Then
            CmbModoPag.SelectedItem = Nothing
            CmbModoPag.Visible = False
            lblModoPag.Visible = False
        End If
        ' Account visibility depends on the mode just chosen, so it is recomputed last.
        MudaVisibilidadeConta()

    End Sub

    Private Sub PreencheComboContaBancaria()
        ' Without cash-account access CmbConta stays unbound, so SelectedItem stays Nothing and
        ' callprogressbar sends empty account ids.
        If Not _temAcessoContasCaixa Then Return

        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()

        Dim NovoServico As New ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(DadosAcesso)
        Dim Erro As String = ""
        Dim Lista As List(Of Domain.ContasBancarias) = NovoServico.GetContasBancarias(Erro)
        If Erro <> "" Then MyMsg.W(Erro)
        If Lista Is Nothing Then Lista = New List(Of Domain.ContasBancarias)
        For Each Item In Lista
            ' The ID is a combined value built by GetId, which callprogressbar splits back with
            ' GetIdContaFromHash and GetIdBancoFromHash. MovsBanc.ContaBanc values can select an
            ' item only when they equal one of these IDs.
            dt.Rows.Add(Item.GetId(DadosAcesso), Item.Conta & " - " & Item.Descr)
        Next

        dt.AcceptChanges()
        CmbConta.DataSource = dt
        CmbConta.DisplayMember = "Descricao"
        CmbConta.ValueMember = "ID"
        ' The combo starts with no account selected.
        CmbConta.SelectedItem = Nothing
    End Sub

    ''' <summary>
    ''' Snapshots the user, series, date, cheque data and account from the controls, then runs
    ''' Executar inside FrmProgressBar, with ConcluirTarefa as the completion callback. Run is
    ''' called before ShowDialog.
    ''' </summary>
    Private Sub callprogressbar()
        IDUtilizador = SessionHelper.PKUtilizador.ToString
        _serieDoc = cbSerie.SelectedValue
        _DataDoc = DpDataDoc.Value.Date
        Utilizador = Utils.DaNomeUtilizador()

        Dim numCheque As String = txtCheque.Text
        Dim bancoCheque As String = txtBancoCheque.Text
        Dim contaBancaria As String = ""
        Dim idBanco As String = ""

        ' In Angola an account is sent only for modes in ModoPagContaCaixaGalnozo; elsewhere it is
        ' sent whenever cash-account access is on. With no account selected, both ids stay empty
        ' strings.
        If Angola Then
            If ModoPagContaCaixaGalnozo.Contains(ModoPag) And CmbConta.SelectedItem IsNot Nothing Then
                contaBancaria = Domain.ContasBancarias.GetIdContaFromHash(CStr(CmbConta.SelectedValue))
                idBanco = Domain.ContasBancarias.GetIdBancoFromHash(CStr(CmbConta.SelectedValue))
            End If
        Else
            If _temAcessoContasCaixa And CmbConta.SelectedItem IsNot Nothing Then
                contaBancaria = Domain.ContasBancarias.GetIdContaFromHash(CStr(CmbConta.SelectedValue))
                idBanco = Domain.ContasBancarias.GetIdBancoFromHash(CStr(CmbConta.SelectedValue))
            End If
        End If

        ' Each run gets a new GUID as the progress form's identifier.
        Dim pbar As New FrmProgressBar(System.Guid.NewGuid().ToString(), "A processar")
        pbar.Run(Sub() Me.Executar(numCheque, bancoCheque, idBanco, contaBancaria, pbar), Sub() ConcluirTarefa())
        pbar.ShowDialog()
    End Sub

    Private Sub Executar(ByVal numCheque As String, ByVal bancoCheque As String, ByVal idBanco As String, ByVal contaBancaria As String, _
                         ByVal pbar As FrmProgressBar)
        ' Three steps are reported: 1 after the receipt call, 2 after logging, and 3 at the end.
        ' The Finally block makes the bar reach 3 even when an exception is thrown.
        Dim NumPassos As Integer = 3
        pbar.SetMinMaxProgressBar(0, NumPassos)
        pbar.ReportProgress(0)

        _ErroBarraProgresso = ""

        Try
            'Cria Recibo
            Dim Servico As New ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(DadosAcesso)
            Dim Erro As String = ""
            ' CriaRecibo reports problems through Erro, and a Nothing return means no document was
            ' created; Erro is then stored in the failed result.
            Dim DadosDoc = Servico.CriaRecibo(LstDoc, ModoPag, _serieDoc, TipoDoc, Erro, contaBancaria, _DataDoc, Utilizador, "", numCheque, bancoCheque, idBanco)

            ' Name and NIF are taken before DadosDoc is checked, so a failed result still shows
            ' whose documents they were. LstDoc(0) exists because CriarRecibo refuses an empty
            ' selection.
            Dim NomeCliente As String = ClienteEscolhido.Nome
            Dim NifCliente As String = LstDoc(0).Cliente.Nif

            pbar.ReportProgress(1)

            Dim LogService As New Logs.LogsService()
            ' The log call is made even when DadosDoc is Nothing.
            LogService.GravaLogDocumento(DadosDoc, IDUtilizador, "OperacaoesContaCorrente ()=> Executar", Utilizador, DadosAcesso)

            pbar.ReportProgress(2)

            If DadosDoc Is Nothing Then
                ListaResultados.Add(New ResultadosFaturacao("", "", False, Erro, NomeCliente, NifCliente, "", "", "", 0, "", "", "", False))
                pbar.ReportProgress(NumPassos)
                Exit Sub
            End If

            ' Builds the document label from external type, series and number; for example "REC",
            ' "A" and 15 give "REC A/15".
            Dim Documento As String = (DadosDoc.TipoDocExterno & " " & DadosDoc.Serie & "/" & DadosDoc.Numero)

            ListaResultados.Add(New ResultadosFaturacao("", "", True, Erro, DadosDoc.Cliente.Nome, DadosDoc.Cliente.Nif, Documento,
                DadosDoc.IDdoc, DadosDoc.TipoDocumento, DadosDoc.Numero, DadosDoc.Serie, DadosDoc.Cliente.CodEntidade, DadosDoc.TipoDocExterno, False))

            'Cancela referências MB nas linhas
            Dim ServiceConfigMultibanco As New ConfigMultibancoService()

            ' References are cancelled only after a document was created, and only when GetService
            ' returns a service. Each settled document's reference is cancelled by its IDdoc.
            Dim ServiceReferenciasMultibanco = ServiceConfigMultibanco.GetService()
            If (ServiceReferenciasMultibanco IsNot Nothing) Then
                For Each Doc As Domain.Documento In LstDoc
                    ServiceReferenciasMultibanco.CancelaReferenciaIdDoc(Doc.IDdoc)
                Next

            End If

        Catch ex As Exception
            ' The full exception text is stored in the results list. An exception thrown after the
            ' success row was added adds a second, failed row.
            _ErroBarraProgresso = ex.ToString
            ListaResultados.Add(New ResultadosFaturacao("", "", False, _ErroBarraProgresso, "", "", "", "", "", 0, "", "", "", False))
        Finally
            pbar.ReportProgress(NumPassos)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after Executar: shows the results modally, clears LstDoc, then reloads the pending
    ''' documents of all customers from a fixed start date to one year ahead. The list is sorted by
    ''' name, NIF and number, and only the chosen customer's rows, matched by NIF, are redrawn.
    ''' </summary>
    Private Sub ConcluirTarefa()
        Dim Formul As New JResultadosRecibos
        Formul.PopulateForm(DadosAcesso, ListaResultados)
        Formul.ShowDialog()

        LstDoc.Clear()

        'Vai buscar os pendentes actualizados
        Dim DataRef = Now.AddYears(1)
        Dim ServWs22 As New WsFaturacaoClientes(DadosAcesso)
        Dim Erro As String = ""
        ListaPendentes = ServWs22.GetPendentes(Erro, New Date(2000, 1, 1), DataRef).OrderBy(Function(x) x.NomeCliente).ThenBy(Function(x) x.Nif).ThenBy(Function(x) x.Numero).ToList
        Dim ListaClienteEscolhido = ListaPendentes.FindAll(Function(x) x.Nif = ClienteEscolhido.Nif)
        ' When the customer has nothing pending any more, the selection and text fields are
        ' cleared. The grid is still refilled, with no rows, which disables BtGravar.
        If ListaClienteEscolhido.Count = 0 Then
            ClienteEscolhido = Nothing
            TxtCliente.Text = ""
            txtNIF.Text = ""
        End If
        PreencheGrid(ListaClienteEscolhido)

    End Sub

    ''' <summary>
    ''' Builds one Domain.Documento per ticked, editable row from the pending item in the row's Tag.
    ''' TotalDocumento takes ValorAPagar, which is the amount the user may have edited rather than
    ''' the outstanding amount.
    ''' </summary>
    Private Sub CriarRecibo()
        Dim CriaRecibo As New List(Of Domain.Documento)
        For I As Integer = 0 To DGPendentes.Rows.Count - 1
            Dim Linha As DataGridViewRow = DGPendentes.Rows(I)
            ' Agenda rows have a read-only checkbox and are never included.
            If Linha.Cells(dgChkRegularizar.Index).ReadOnly Then
                Continue For
            End If
            Dim Regularizar As Boolean = CBool(Linha.Cells(0).Value)
            If Regularizar Then
                Dim Dado As Domain.DocumentosPendentes = TryCast(Linha.Tag, Domain.DocumentosPendentes)

                Dim NDoc As New Domain.Documento With {
                    .TipoDocumento = Dado.TipoDoc,
                                .Serie = Dado.Serie,
                                .Numero = Dado.Numero,
                                .IDdoc = Dado.IdDoc,
                                .TotalDocumento = Dado.ValorAPagar
                                }
                NDoc.Cliente.Nif = Dado.Nif
                NDoc.Cliente.CodEntidade = Dado.CodEntidade
                CriaRecibo.Add(NDoc)
            End If
        Next

        If CriaRecibo.Count = 0 Then
            MyMsg.W("Não existem linhas para criar documento.")
            Exit Sub
        End If

        ' The mode stays empty when the combo was cleared for advance receipts or
        ' invoice-receipts.
        ModoPag = ""
        If CmbModoPag.SelectedItem IsNot Nothing Then
            ModoPag = CmbModoPag.SelectedValue
        End If

        ' Rule checked below: when any selected document is a credit note and the chosen type is
        ' an invoice-receipt, every selected document must be a credit note or an invoice. For
        ' example, a credit note plus an invoice passes, while a credit note plus any other type
        ' is refused.
        Dim TiposDocRegularizaNotaCredito = DadosAcesso.GetTiposDocs(New List(Of ExternalServices.TipoDoc)({ExternalServices.TipoDoc.NotasDeCredito}))
        Dim TiposDocNC = DadosAcesso.GetTiposDocs(New List(Of ExternalServices.TipoDoc)({ExternalServices.TipoDoc.FacturasRecibo}))
        Dim TiposDocAdiants = DadosAcesso.GetTiposDocs(New List(Of ExternalServices.TipoDoc)({ExternalServices.TipoDoc.NotasDeCredito, ExternalServices.TipoDoc.Facturas}))

        If CriaRecibo.Exists(Function(x) TiposDocRegularizaNotaCredito.Contains(x.TipoDocumento)) AndAlso _
            TiposDocNC.Contains(TipoDoc) Then
            'Existe NC no recibo
            If CriaRecibo.Exists(Function(x) Not TiposDocAdiants.Contains(x.TipoDocumento)) Then
                MyMsg.W("Para criar recibo com " & TipoDoc & " tem que haver apenas tipos de documento Recibos de adiantamento e Faturas")
                Exit Sub
            End If

        End If

        ' A fresh result list per run makes the dialog show only this run's outcomes.
        LstDoc = CriaRecibo
        ListaResultados = New List(Of ResultadosFaturacao)

        callprogressbar()
    End Sub

    ''' <summary>
    ''' Clears and refills the grid. Each row holds the pending item in its Tag, and the columns
    ''' are: tick, date, document, total, pending, NIF, amount to pay and edit icon.
    ''' </summary>
    Private Sub PreencheGrid(ByVal Lista As List(Of Domain.DocumentosPendentes))
        Dim Lapis As AssemblyResourceHandle = MyResources.GetIcon(MyResourcesIcons.Lapis)

        DGPendentes.Rows.Clear()
        For Each Item In Lista
            Dim Tip As String = Item.Documento
            Dim TipoDoc As String = Item.TipoDoc
            Dim Serie As String = Item.Serie
            Dim NumDoc As Integer = Item.Numero

            ' Items are changed in place: an amount to pay of 0 defaults to the full pending
            ' amount, so Pendente 120.5 with ValorAPagar 0 shows 120.50 in both columns.
            If Item.ValorAPagar = 0 Then
                Item.ValorAPagar = Item.Pendente
            End If

            If LstPendentesAgendas IsNot Nothing Then
                ' A row counts as agenda-owned when type, series and number all match an agenda
                ' document.
                Dim ExisteNasAgendas = LstPendentesAgendas.Exists(Function(x) x.TipoDoc = TipoDoc And x.Serie = Serie And x.Numero = NumDoc)
                'Pode existir um PCP ou CTSIMP que não é recibo de adiantamento e que não é factura de recibo. Ex: cheques sem pagamentos e depósitos futuros
                If ExisteNasAgendas Then
                    'Existe agenda. Tem que ser processada na agenda
                    Dim i = DGPendentes.Rows.Add(False, Item.DataDocStr, Tip, Item.Total.ToString("F"), Item.Pendente.ToString("F"), Item.Nif, Item.ValorAPagar.ToString("F"), Nothing)
                    DGPendentes.Rows(i).Tag = Item
                    DGPendentes.Rows(i).Cells(dgImgEditar.Index).ReadOnly = True
                    DGPendentes.Rows(i).Cells(dgChkRegularizar.Index).ReadOnly = True
                    DGPendentes.Rows(i).DefaultCellStyle.ForeColor = Color.CornflowerBlue
                    DGPendentes.Rows(i).Cells(dgChkRegularizar.Index).ToolTipText = "Esta linha pertence a uma agenda e deve ser processada na agenda."
                    Continue For
                End If
            End If

            Dim a = DGPendentes.Rows.Add(False, Item.DataDocStr, Tip, Item.Total.ToString("F"), Item.Pendente.ToString("F"), Item.Nif, Item.ValorAPagar.ToString("F"), Lapis)
            DGPendentes.Rows(a).Tag = Item
        Next
        ' The save button depends only on the grid having rows, agenda rows included.
        If DGPendentes.Rows.Count = 0 Then
            BtGravar.Enabled = False
        Else
            BtGravar.Enabled = True
        End If
        ' After a refill every row is unticked, so this sets the total to zero.
        CalculaTotalARegularizar()

    End Sub

    ''' <summary>
    ''' Sums ValorAPagar over ticked, editable rows and shows it with the "F" format of the current
    ''' culture; for example, ticked rows of 100 and -30 show 70.00.
    ''' </summary>
    Private Sub CalculaTotalARegularizar()
        Dim Tot As Double = 0
        For I As Integer = 0 To DGPendentes.Rows.Count - 1
            Dim Linha As DataGridViewRow = DGPendentes.Rows(I)
            If Linha.Cells(dgChkRegularizar.Index).ReadOnly Then
                Continue For
            End If

            Dim Regularizar As Boolean = CBool(Linha.Cells(0).Value)
            If Regularizar Then
                Dim Dado As Domain.DocumentosPendentes = TryCast(Linha.Tag, Domain.DocumentosPendentes)
                Tot += Dado.ValorAPagar
            End If
        Next
        TxtTotal.Text = Tot.ToString("F")
    End Sub

    ''' <summary>
    ''' Same sum as CalculaTotalARegularizar, but returned instead of displayed. BtGravar_Click uses
    ''' it for its sign checks.
    ''' </summary>
    Private Function DevTotalARegularizar() As Double
        Dim Tot As Double = 0
        For I As Integer = 0 To DGPendentes.Rows.Count - 1
            Dim Linha As DataGridViewRow = DGPendentes.Rows(I)
            If Linha.Cells(dgChkRegularizar.Index).ReadOnly Then
                Continue For
            End If
            Dim Regularizar As Boolean = CBool(Linha.Cells(0).Value)
            If Regularizar Then
                Dim Dado As Domain.DocumentosPendentes = TryCast(Linha.Tag, Domain.DocumentosPendentes)
                Tot = Tot + Dado.ValorAPagar
            End If
        Next
        Return Tot
    End Function

    ''' <summary>
    ''' Counts ticked rows without testing ReadOnly. Agenda rows are added unticked with a read-only
    ''' checkbox.
    ''' </summary>
    Private Function DevNumLinhasSeleccionadas() As Integer
        Dim NumLinhas As Integer = 0
        For I As Integer = 0 To DGPendentes.Rows.Count - 1
            Dim Linha As DataGridViewRow = DGPendentes.Rows(I)
            Dim Regularizar As Boolean = CBool(Linha.Cells(0).Value)
            If Regularizar Then
                NumLinhas = NumLinhas + 1
            End If
        Next
        Return NumLinhas
    End Function

    ''' <summary>
    ''' Validates in a fixed order and stops at the first failure with a warning: type, customer,
    ''' ticked rows, receipt sign, mode, cheque data, bank account, CTSIMP sign, series, then the
    ''' connection test. CriarRecibo runs only when every check passes.
    ''' </summary>
    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click
        TipoDoc = cmbTipoDoc.SelectedValue

        Dim TdEscolhido = DadosAcesso.TipoDocs.Find(Function(x) x.CodTipoDoc = TipoDoc)
        If TdEscolhido Is Nothing Then Exit Sub

        Dim TotalARegularizar As Double = DevTotalARegularizar()

        If ClienteEscolhido Is Nothing Then
            MyMsg.W("Indique o cliente")
            Exit Sub
        ElseIf DevNumLinhasSeleccionadas() = 0 Then
            MyMsg.W("Indique os documentos que pretende regularizar")
            Exit Sub
        ElseIf TotalARegularizar < 0 AndAlso TdEscolhido.TipoIdent = ExternalServices.TipoDoc.Recibos Then
            'acho que deve ser excluido as NC
            MyMsg.W("O total a regularizar deve ser superior ou igual a zero")
            Exit Sub
        ElseIf CmbModoPag.SelectedItem Is Nothing AndAlso Not (TdEscolhido.TipoIdent = ExternalServices.TipoDoc.RecibosDeAdiantamento OrElse TdEscolhido.TipoIdent = ExternalServices.TipoDoc.FacturasRecibo) Then
            MyMsg.W("Indique o modo de pagamento")
            Exit Sub
        ElseIf pnlCheque.Visible Then
            If txtCheque.Text = "" Then
                MyMsg.W("Indique o nº de cheque")
                Exit Sub
            Else
                If Faturacao.Services.FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola) Then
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
            End If
        Else
            ' The number is cleared when the panel is hidden, so callprogressbar never sends an
            ' old value.
            txtCheque.Text = ""
        End If
        If Not VerificaModoPagContaBancaria() Then Exit Sub

        ' For CTSIMP credit notes a total above zero is refused; zero and negative totals pass.
        If TdEscolhido.TipoIdent = ExternalServices.TipoDoc.NotaDeCreditoCTSIMP AndAlso TotalARegularizar > 0 Then
            'acho que deve ser excluido as NC
            MyMsg.W("Para gerar o pagamento ao cliente o valor a regularizar deve ser negativo")
            Exit Sub
        End If

        If Not SeriesValidas(True) Then Exit Sub

        Dim ErroLigacao As String = ""
        If Not Utils.TestarLigacao(ErroLigacao) Then
            MyMsg.W(ErroLigacao)
            Exit Sub
        End If

        CriarRecibo()
    End Sub

    ''' <summary>
    ''' Returns False when the series or the freshly loaded type configuration is empty, the series
    ''' is not listed for the type, or the date falls outside its range. From the year threshold
    ''' below onward, when ComunicaSerie holds, it also returns False if the series has no CodigoAT;
    ''' CTSIMP credit notes, invoice-receipts and advance receipts are exempt. MostrarErro only
    ''' controls the warning.
    ''' </summary>
    Private Function SeriesValidas(ByVal MostrarErro As Boolean) As Boolean
        Dim CnnAcesso = ApplicationHelper.GetCnnStrIdent
        Dim ServicoAcesso As New Faturacao.API.V1.AcessoAoServico(CnnAcesso)
        Dim DadosAcessoAtual = ServicoAcesso.Get(1)

        Dim RecSeleccionadaId As String = cmbTipoDoc.SelectedValue
        Dim Series As List(Of Domain.SeriesDocs) = ApplicationHelper.GetSeriesRecibo(RecSeleccionadaId)
        Dim TdConfig = DadosAcessoAtual.TipoDocs
        Dim Ano As Integer = DpDataDoc.Value.Year
        Dim Erro As String = ""
        If TdConfig.Count = 0 Or Series.Count = 0 Then
            Erro = "Não existem séries definidas para o ano " & Ano
            If MostrarErro Then MyMsg.W(Erro)
            Return False
        End If

        Dim TdEscolhido = DadosAcesso.TipoDocs.Find(Function(x) x.CodTipoDoc = RecSeleccionadaId)
        ' A type missing from DadosAcesso returns False without any warning.
        If TdEscolhido Is Nothing Then Return False

        Dim SerieId As String = cbSerie.SelectedValue
        Dim o = Series.Find(Function(x) x.TipoDoc = RecSeleccionadaId And x.Serie = SerieId)

        If o Is Nothing Then
            Erro = "A série '" & SerieId & "' não é válida para o tipo de documento " & RecSeleccionadaId
            If MostrarErro Then MyMsg.W(Erro)
            Return False
        End If

        'Verifica se já excedeu o seu tempo de vida
        Dim DataDoc As DateTime = DpDataDoc.Value.Date
        ' Both bounds are inclusive, and DataDoc carries no time part.
        If Not (DataDoc >= o.DataInicial And DataDoc <= o.DataFinal) Then
            Erro = "A série '" & SerieId & "' não é válida para o tipo de documento " & RecSeleccionadaId
            If MostrarErro Then MyMsg.W(Erro)
            Return False
        End If

        'Verifica Comunicação
        If DataDoc.Year >= 2023 AndAlso ApplicationHelper.ComunicaSerie(SessionHelper.NIFEscola, TdEscolhido.TipoIdent) AndAlso
           Not (TdEscolhido.TipoIdent = ExternalServices.TipoDoc.NotaDeCreditoCTSIMP OrElse TdEscolhido.TipoIdent = ExternalServices.TipoDoc.FacturasRecibo OrElse TdEscolhido.TipoIdent = ExternalServices.TipoDoc.RecibosDeAdiantamento) Then
            If String.IsNullOrEmpty(o.CodigoAT) Then
                Erro = "A série '" & SerieId & "' não está comunicada para o tipo de documento " & RecSeleccionadaId
                If MostrarErro Then MyMsg.W(Erro)
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Returns True only when at least one row is ticked and every ticked row has a credit-note
    ''' type. The first ticked row of another type returns False at once. This scan does not skip
    ''' read-only rows.
    ''' </summary>
    Private Function TemSoNCSelecionadas() As Boolean
        Dim TodosTipo As Boolean = False
        Dim ServicoAcesso As New API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        Dim TiposDoc = DadosAcesso.GetTiposDocsNotaCredito
        For I As Integer = 0 To DGPendentes.Rows.Count - 1
            Dim Linha As DataGridViewRow = DGPendentes.Rows(I)
            Dim Regularizar As Boolean = CBool(Linha.Cells(dgChkRegularizar.Index).Value)
            If Regularizar Then
                Dim Dado As Domain.DocumentosPendentes = TryCast(Linha.Tag, Domain.DocumentosPendentes)
                If Not TiposDoc.Contains(Dado.TipoDoc) Then Return False
                If TiposDoc.Contains(Dado.TipoDoc) Then TodosTipo = True
            End If
        Next

        Return TodosTipo

    End Function


    ''' <summary>
    ''' Opens the customer list as a modal picker with adding turned off; the choice arrives through
    ''' Seleccionou in EscolheuCliente.
    ''' </summary>
    Private Sub BtProcCliente_Click(sender As Object, e As EventArgs) Handles BtProcCliente.Click
        Dim Form As New JListaClientes
        Form.PopulateForm(True)
        Form.btAdicionarCliente.Visible = False
        AddHandler Form.Seleccionou, AddressOf EscolheuCliente
        Form.ShowDialog()
    End Sub

    ''' <summary>
    ''' Agenda documents are reloaded before the refresh because PreencheGrid needs them to mark
    ''' agenda rows. When Cliente is Nothing, the refresh exits at once and the text fields keep
    ''' their old values.
    ''' </summary>
    Private Sub EscolheuCliente(ByVal Cliente As Domain.DadosCliente)
        Dim ServDocs As New DocumentosVendaService()
        LstPendentesAgendas = ServDocs.GetDocumentosAgenda()
        ClienteEscolhido = Cliente
        If ClienteEscolhido IsNot Nothing Then
            TxtCliente.Text = ClienteEscolhido.Nome
            txtNIF.Text = ClienteEscolhido.Nif
        End If
        BtRefrescar.PerformClick()
    End Sub

    Private Sub DGPendentes_CellContentClick(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGPendentes.CellContentClick
        If e.RowIndex < 0 Then Exit Sub

        ' Column 0 is the tick box, so a click there recalculates the total.
        If e.ColumnIndex = 0 Then
            CalculaTotalARegularizar()
        End If
        If e.ColumnIndex = dgImgEditar.Index Then
            Dim Linha = DGPendentes.Rows(e.RowIndex)
            If Linha Is Nothing Then Exit Sub

            If Linha.Cells(dgImgEditar.Index).ReadOnly Then
                MyMsg.W("Esta linha pertence a uma agenda. Terá que ser feito na própria agenda.")
                Exit Sub
            End If

            Dim Pend As Domain.DocumentosPendentes = TryCast(Linha.Tag, Domain.DocumentosPendentes)

            ' Rows with mode "DD" are ignored silently, without a message.
            If Pend.ModoPag = "DD" Then Exit Sub
            Dim Form As New JEditarValor
            Form.PopulateForm(Pend)
            ' When the form saves, AtualizouValor rebuilds the grid from ListaPendentes, whose
            ' items are the same objects held in the row Tags. The rebuild also unticks every row.
            AddHandler Form.GravouDados, AddressOf AtualizouValor
            Form.ShowDialog()
        End If
    End Sub

    Private Sub AtualizouValor(ByVal Pendente As Domain.DocumentosPendentes)
        If ClienteEscolhido Is Nothing Then Exit Sub
        ' The NIF filter is needed because after ConcluirTarefa ListaPendentes holds every
        ' customer's documents.
        Dim ListaClienteEscolhido = ListaPendentes.FindAll(Function(x) x.Nif = ClienteEscolhido.Nif)
        PreencheGrid(ListaClienteEscolhido)
    End Sub

    Private Sub BtRefrescar_Click(sender As Object, e As EventArgs) Handles BtRefrescar.Click
        If ClienteEscolhido Is Nothing Then Exit Sub

        'Vai buscar os dados do cliente actualizados
        Dim ServWs As New WsFaturacaoClientes(DadosAcesso)
        Dim Erro As String = ""
        ' Loads only this customer's documents by NIF and CodEntidade. The service's error text is
        ' not shown here.
        ListaPendentes = ServWs.GetPendentesCliente(ClienteEscolhido.Nif, ClienteEscolhido.CodEntidade, Erro)
        DGPendentes.Rows.Clear()
        ' Clearing LstDoc drops any selection from a previous run.
        LstDoc.Clear()
        PreencheGrid(ListaPendentes)

    End Sub

    ''' <summary>
    ''' Binds the series configured for the selected type, shown as "Serie - DescricaoSerie", then
    ''' selects the default series from FaturacaoService. It must run after cmbTipoDoc has a value.
    ''' </summary>
    Private Sub PreencheComboSerie()
        Dim CnnAcesso = ApplicationHelper.GetCnnStrIdent
        Dim ServicoAcesso As New Faturacao.API.V1.AcessoAoServico(CnnAcesso)

        Dim RecSeleccionadaId As String = cmbTipoDoc.SelectedValue
        Dim Series As List(Of Domain.SeriesDocs) = ApplicationHelper.GetSeriesRecibo(RecSeleccionadaId)
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()
        For Each Srs In Series
            dt.Rows.Add(Srs.Serie, (Srs.Serie & " - " & Srs.DescricaoSerie))
        Next
        dt.AcceptChanges()
        cbSerie.DataSource = dt
        cbSerie.DisplayMember = "Descricao"
        cbSerie.ValueMember = "ID"

        Dim SerieService As New Faturacao.Services.FaturacaoService
        Dim Serie As String = SerieService.GetSeriePorDefeito(DadosAcesso, RecSeleccionadaId)
        cbSerie.SelectedValue = Serie
    End Sub

    Private Sub cmbTipoDoc_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbTipoDoc.SelectedValueChanged
        ' Changes made while the combo lacks focus, such as those from data binding, are ignored.
        ' PopulateForm performs the same refills itself.
        If cmbTipoDoc.Focused Then
            Dim ListaCmb = FiltraModosPag()
            PreencheComboModoPagamento(ListaCmb)
            PreencheComboSerie()

            EscolheModo()
        End If
    End Sub

    Private Function FiltraModosPag() As List(Of Domain.ModosPagamento)
        ' Starts from the modes allowed for the type's nature. For Angola, a receipt or CTSIMP
        ' credit note instead gets only the modes from the full list whose CodMov is in
        ' ModoPagContaCaixaGalnozo.
        Dim ListaCmb = ApplicationHelper.FiltraModosPorNatureza(ListaModosPagamento, CStr(cmbTipoDoc.SelectedValue), DadosAcesso)

        If Angola Then
            Dim TD = DadosAcesso.TipoDocs.Find(Function(x) x.CodTipoDoc = CStr(cmbTipoDoc.SelectedValue))
            If TD Is Nothing Then Return ListaCmb

            If TD.TipoIdent.IsIn({ExternalServices.TipoDoc.Recibos, ExternalServices.TipoDoc.NotaDeCreditoCTSIMP}) Then
                ListaCmb = ListaModosPagamento.FindAll(Function(x) ModoPagContaCaixaGalnozo.Contains(x.CodMov))
            Else

            End If
        End If
        Return ListaCmb
    End Function

    Private Sub CmbModoPag_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbModoPag.SelectedValueChanged
        ' Only user-driven mode changes update the account and cheque panels.
        If CmbModoPag.Focused Then
            MudaVisibilidadeConta()
        End If
    End Sub

    ''' <summary>
    ''' Sets the visibility of the cheque and account panels and may preselect an account. The
    ''' cheque panel is touched only under UsaInovarSIGE or UsaInovar_SAGE: it is shown for a mode
    ''' with Tipo 1, and the bank text is shown only under UsaInovar_SAGE.
    ''' </summary>
    Private Sub MudaVisibilidadeConta()
        Dim usaInovarSige As Boolean = Faturacao.Services.FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola)
        Dim usaInovar_SAGE As Boolean = Faturacao.Services.FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola)
        Dim modoPagSelecionado As String = CmbModoPag.SelectedValue
        If usaInovarSige OrElse usaInovar_SAGE Then
            Dim modoPagamento As Domain.ModosPagamento = ListaModosPagamento.Find(Function(x) x.CodMov = modoPagSelecionado)
            If modoPagamento IsNot Nothing AndAlso modoPagamento.Tipo = 1 Then
                pnlCheque.Visible = True
                If usaInovar_SAGE Then
                    lblBancoCheque.Visible = True
                    txtBancoCheque.Visible = True
                End If
            Else
                pnlCheque.Visible = False
            End If
        End If

        ' A local Angola is recomputed from the school's NIF and hides the field of the same name.
        Dim Angola As Boolean = ApplicationHelper.IsNIFAngola(SessionHelper.NIFEscola)
        If Not _temAcessoContasCaixa Then
            pnlConta.Visible = False
            Return
        End If

        Dim tipoDocEscolhido As String = cmbTipoDoc.SelectedValue
        Dim td As ConfigTipoDoc = DadosAcesso.TipoDocs.Find(Function(x) x.CodTipoDoc = tipoDocEscolhido)
        If (td Is Nothing) Then Return
        'preenche com movimento por defeito
        If (_confGeral.MovsBanc IsNot Nothing AndAlso _confGeral.MovsBanc.Count > 0) Then
            Dim movBancConta = _confGeral.MovsBanc.Find(Function(x) x.CodMov = modoPagSelecionado)
            If movBancConta IsNot Nothing Then
                CmbConta.SelectedValue = movBancConta.ContaBanc
            Else
                CmbConta.SelectedItem = Nothing
            End If
        End If
        If Angola Then
            ' In Angola a mode outside ModoPagContaCaixaGalnozo hides the panel and clears the
            ' account.
            If Not ModoPagContaCaixaGalnozo.Contains(modoPagSelecionado) Then
                pnlConta.Visible = False
                CmbConta.SelectedItem = Nothing
                Return
            End If
        End If

        If _temAcessoContasCaixa Then
            ' Only receipts show the account panel. Under UsaInovarSIGE it shows only when an
            ' account was preselected, so a mode with a MovsBanc entry shows the panel and a mode
            ' without one hides it.
            If td.TipoIdent.IsIn({ExternalServices.TipoDoc.Recibos}) Then
                If usaInovarSige Then
                    pnlConta.Visible = (CmbConta.SelectedItem IsNot Nothing)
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

    Private Function VerificaModoPagContaBancaria() As Boolean
        ' Without cash-account access there is nothing to check.
        If Not _temAcessoContasCaixa Then Return True

        Dim modoPagSelecionado As String = CmbModoPag.SelectedValue
        Dim tipoDocSelecionado As String = cmbTipoDoc.SelectedValue
        Dim td As ConfigTipoDoc = DadosAcesso.TipoDocs.Find(Function(x) x.CodTipoDoc = tipoDocSelecionado)
        If (td Is Nothing) Then Return False
        Dim pnlContaVisible = pnlConta.Visible
        Dim contaBancariaSelecionado As Boolean = (CmbConta.SelectedItem IsNot Nothing)
        ' The helper receives the school NIF, the mode, the panel's visibility and whether an
        ' account is chosen.
        If Not ApplicationHelper.ValidaContaBancariaPreenchida(SessionHelper.NIFEscola, modoPagSelecionado, pnlContaVisible, contaBancariaSelecionado) Then Return False
        ' In every country, receipts paid with a ModoPagContaCaixaGalnozo mode also need an
        ' account.
        If ModoPagContaCaixaGalnozo.Contains(modoPagSelecionado) And td.TipoIdent.IsIn({ExternalServices.TipoDoc.Recibos}) Then
            If CmbConta.SelectedItem Is Nothing Then
                MyMsg.W("Indique a conta bancária")
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Requires a customer, then opens JNovoPendente for that customer. When it raises
    ''' GravouPendentes, the refresh reloads the pending list and unticks every row.
    ''' </summary>
    Private Sub btNovoPendente_Click(sender As Object, e As EventArgs) Handles btNovoPendente.Click
        If ClienteEscolhido Is Nothing Then
            MyMsg.W("Indique o cliente")
            Exit Sub
        End If
        Dim Form As New JNovoPendente()
        Form.PopulateForm(DadosAcesso, Nothing, ClienteEscolhido.Nome, ClienteEscolhido.Nif, ClienteEscolhido.CodEntidade)
        AddHandler Form.GravouPendentes, Sub()
                                             'Force update
                                             BtRefrescar.PerformClick()
                                         End Sub
        Form.ShowDialog()
    End Sub

End Class
