' The project's own screen, missing from src (Faturacao.Web.EmitirDocumentosVenda): issues a one-off sales
' document (outside the agendas) for a client, from the "Vendas (Outros)" tab of MenuVendas and "Processamento >
' Outros" of MenuFaturacaoDiversos. Client (JListaClientes), lines (JDadosLinhaDocumento), type, series and payment
' method. The document is created in the invoicing program and saved, and the results go to JResultadosFaturacao.
Imports System.Data
Imports Gizmox.WebGUI.Forms
Imports Faturacao.API.V1
Imports Faturacao.DBASE.Models.Documentos
Imports Faturacao.DBASE.Services.Documentos
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.Logs

''' <summary>
''' PopulateForm loads the access data and the combos. The user then picks a client and builds lines
''' in _linhasDoc, and BtEmitir_Click validates before Emitir calls the web service and shows the
''' results.
''' </summary>
Public Class EmitirDocumentosVenda
    Inherits MilaLia.Core.Web.UserControlBase

#Region "Variáveis"

    ''' <summary>
    ''' Set by PopulateForm, with an empty AcessoServico as fallback; every combo and web service
    ''' call here reads it, so PopulateForm must run before the other handlers.
    ''' </summary>
    Private _dadosAcesso As AcessoServico
    Private _cliente As DadosCliente
    Private _linhasDoc As New List(Of LinhasDocumento)
    ''' <summary>
    ''' Cache of every series, loaded once per PopulateForm and reused on each type change and by
    ''' SerieValida.
    ''' </summary>
    Private _lstSeries As List(Of SeriesDocs)
    ''' <summary>
    ''' Results of the last Emitir call, handed to JResultadosFaturacao.
    ''' </summary>
    Private _listaResultados As New List(Of ResultadosFaturacao)

#End Region

#Region "Construtor e preenchimento"

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Resets the client, the lines and the series cache, then fills the combos with the type
    ''' first, because the series combo filters on the selected type value.
    ''' </summary>
    Public Sub PopulateForm()
        _dadosAcesso = New AcessoAoServico(ApplicationHelper.GetCnnStrIdent).Get(1)
        If _dadosAcesso Is Nothing Then _dadosAcesso = New AcessoServico
        ' Clearing the cache makes PreencheComboSerie read the series again from the service.
        _lstSeries = Nothing
        _cliente = Nothing
        _linhasDoc = New List(Of LinhasDocumento)
        txtCliente.Text = ""
        txtObs.Text = ""
        DpDataDoc.Value = Date.Today
        lblEntidade.Text = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)

        PreencheComboTipoDoc()
        PreencheComboSerie()
        PreencheComboModoPagamento()
        ' Preenche on the now empty line list clears the list view and sets the total to 0.00.
        Preenche()
    End Sub

#End Region

#Region "Combos"

    Private Sub PreencheComboTipoDoc()
        Dim dt As New DataTable()
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        ' Only active types of the sales module are offered; the value is the type code and the
        ' text is "code - description".
        For Each tipo In _dadosAcesso.TipoDocs.FindAll(Function(x) x.Modulo = ModuloFaturacao.VENDAS AndAlso x.Ativo)
            dt.Rows.Add(tipo.CodTipoDoc, tipo.CodTipoDoc & " - " & tipo.Descr)
        Next
        dt.AcceptChanges()
        CmbTipoDoc.DataSource = dt
        CmbTipoDoc.DisplayMember = "Descricao"
        CmbTipoDoc.ValueMember = "ID"
        ' Preselects the first invoice type the access data gives; when there is none, the
        ' selection is left as the binding set it.
        Dim PorDefeito As String = _dadosAcesso.GetPrimeiroTipoDoc(TipoDoc.Fatura)
        If Not String.IsNullOrEmpty(PorDefeito) Then CmbTipoDoc.SelectedValue = PorDefeito
    End Sub

    Private Sub PreencheComboSerie()
        If _lstSeries Is Nothing Then _lstSeries = New AcessoAoServico(ApplicationHelper.GetCnnStrIdent()).GetListaSeries()
        Dim tipoDoc As String = CStr(CmbTipoDoc.SelectedValue)
        Dim dt As New DataTable()
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        ' Only active series of the selected type are listed; this runs again each time the type
        ' changes.
        For Each sr In _lstSeries.FindAll(Function(x) x.TipoDoc = tipoDoc AndAlso Not x.Inativa)
            dt.Rows.Add(sr.Serie, sr.Serie & " - " & sr.DescricaoSerie)
        Next
        dt.AcceptChanges()
        cmbSerie.DataSource = dt
        cmbSerie.DisplayMember = "Descricao"
        cmbSerie.ValueMember = "ID"
    End Sub

    Private Sub PreencheComboModoPagamento()
        Dim dt As New DataTable()
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        Dim msgErro As String = ""
        ' When the service returns Nothing, the combo is bound to an empty table and msgErro is
        ' not shown.
        Dim lst = New WsFaturacaoDocumentosV2(_dadosAcesso).GetModosPagamento(msgErro, False)
        If lst IsNot Nothing Then
            ' Direct debit is only generated from agendas.
            lst.RemoveAll(Function(x) x.CodMov = "DD")
            For Each modo In lst
                dt.Rows.Add(modo.CodMov, modo.CodMov & " - " & modo.Desc)
            Next
        End If
        dt.AcceptChanges()
        cmbModoPag.DataSource = dt
        cmbModoPag.DisplayMember = "Descricao"
        cmbModoPag.ValueMember = "ID"
        ' No payment method is preselected; BtEmitir_Click sets doc.ModoPag only when the user
        ' picks one.
        cmbModoPag.SelectedItem = Nothing
    End Sub

    Private Sub CmbTipoDoc_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbTipoDoc.SelectedValueChanged
        ' The event can fire before PopulateForm has loaded the access data, and the guard skips
        ' the series reload then.
        If _dadosAcesso Is Nothing Then Exit Sub
        PreencheComboSerie()
    End Sub

#End Region

#Region "Cliente"

    Private Sub btProcurarCliente_Click(sender As Object, e As EventArgs) Handles btProcurarCliente.Click
        Dim frm As New JListaClientes
        AddHandler frm.Seleccionou, AddressOf SeleccionouCliente
        frm.PopulateForm(True)
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' The dialog's choice replaces the current client; Nothing clears it, and BtEmitir_Click then
    ''' refuses to issue until a client with a NIF is chosen.
    ''' </summary>
    Private Sub SeleccionouCliente(Cliente As DadosCliente)
        _cliente = Cliente
        If Cliente Is Nothing Then
            txtCliente.Text = ""
        Else
            txtCliente.Text = Cliente.Nif & " - " & Cliente.Nome
        End If
    End Sub

#End Region

#Region "Linhas"

    Private Sub btAdicionarLinha_Click(sender As Object, e As EventArgs) Handles btAdicionarLinha.Click
        Dim frm As New JDadosLinhaDocumento
        AddHandler frm.GravouDados, AddressOf InseriuLinha
        ' A new line starts with quantity 1 and value 0, and its RefLinhaAgenda gets today's dates
        ' and a new GUID so each one-off line has its own identifier.
        Dim Linha = New LinhasDocumento("", "", 0, 0, 0, 1, True, 0)
        Linha.RefLinhaAgenda = New DBASE.Models.Agenda.LinhaAgenda With {.DataFaturacaoEsperada = Date.Today, .DataAplicavel = Date.Today, .LinhaGuid = Guid.NewGuid.ToString()}
        frm.PopulateForm(Linha)
        frm.ShowDialog()
    End Sub

    Private Sub InseriuLinha(Linha As LinhasDocumento)
        ' A Nothing line is ignored and the list is left unchanged.
        If Linha Is Nothing Then Exit Sub
        _linhasDoc.Add(Linha)
        Preenche()
    End Sub

    ''' <summary>
    ''' The edited line is not added again; the view is rebuilt from _linhasDoc, which holds the
    ''' same object that was passed to the dialog.
    ''' </summary>
    Private Sub EditouLinha(Linha As LinhasDocumento)
        Preenche()
    End Sub

    Private Sub btEditarLinha_Click(sender As Object, e As EventArgs) Handles btEditarLinha.Click
        Dim Linha = LinhaSeleccionada()
        If Linha Is Nothing Then Exit Sub
        Dim frm As New JDadosLinhaDocumento
        AddHandler frm.GravouDados, AddressOf EditouLinha
        frm.PopulateForm(Linha)
        frm.ShowDialog()
    End Sub

    Private Sub btRemoverLinha_Click(sender As Object, e As EventArgs) Handles btRemoverLinha.Click
        Dim Linha = LinhaSeleccionada()
        If Linha Is Nothing Then Exit Sub
        ' Remove works by reference, taking out the exact object tagged on the selected item.
        _linhasDoc.Remove(Linha)
        Preenche()
    End Sub

    ''' <summary>
    ''' Warns and returns Nothing when no item is selected, so the edit and remove buttons stop
    ''' there.
    ''' </summary>
    Private Function LinhaSeleccionada() As LinhasDocumento
        If LVLinhas.SelectedItem Is Nothing Then
            MyMsg.W("Indique a linha.")
            Return Nothing
        End If
        Return TryCast(LVLinhas.SelectedItem.Tag, LinhasDocumento)
    End Function

    Private Sub Preenche()
        LVLinhas.Items.Clear()
        For Each Linha In _linhasDoc
            ' The line total is value times quantity, so 2 at 12.50 gives 25.00; discount and VAT
            ' are shown but not used in this total or the document total.
            Dim Total As Decimal = Linha.Valor * Linha.Quantidade
            Dim Item As New ListViewItem(New String() {Linha.Referencia, Linha.Descricao, Linha.Quantidade.ToString("0.##"),
                                                       Linha.Valor.ToString("0.00"), Linha.Desconto.ToString("0.##"), Linha.Iva.ToString("0.##"), Total.ToString("0.00")})
            Item.Tag = Linha
            LVLinhas.Items.Add(Item)
        Next
        TxtTotal.Text = _linhasDoc.Sum(Function(x) x.Valor * x.Quantidade).ToString("0.00")
    End Sub

#End Region

#Region "Emitir documento"

    ''' <summary>
    ''' The series must exist for the chosen type, and the document date must fall within
    ''' DataInicial to DataFinal with both ends included, so a date one day past DataFinal is
    ''' rejected.
    ''' </summary>
    Private Function SerieValida() As Boolean
        Dim tipoDoc As String = CStr(CmbTipoDoc.SelectedValue)
        Dim serie As String = CStr(cmbSerie.SelectedValue)
        Dim sr = _lstSeries.Find(Function(x) x.TipoDoc = tipoDoc AndAlso x.Serie = serie)
        Dim dataDoc As Date = DpDataDoc.Value.Date
        If sr Is Nothing OrElse dataDoc < sr.DataInicial OrElse dataDoc > sr.DataFinal Then
            MyMsg.W("A série '" & serie & "' não é válida para o tipo de documento " & tipoDoc)
            Return False
        End If
        Return True
    End Function

    Private Sub BtEmitir_Click(sender As Object, e As EventArgs) Handles BtEmitir.Click
        ' The checks run in order and stop at the first failure: client with a NIF, at least one
        ' line, type, series, series validity, then the two busy checks.
        If _cliente Is Nothing OrElse String.IsNullOrEmpty(_cliente.Nif) Then
            MyMsg.W("Indique o cliente")
            Exit Sub
        End If
        If _linhasDoc.Count = 0 Then
            MyMsg.W("Não existem produtos para processar.")
            Exit Sub
        End If
        If CmbTipoDoc.SelectedItem Is Nothing Then
            MyMsg.W("Indique o tipo de documento")
            Exit Sub
        End If
        If cmbSerie.SelectedItem Is Nothing Then
            MyMsg.W("Indique a série")
            Exit Sub
        End If
        If Not SerieValida() Then Exit Sub
        ' The application flag is also set while ImportarPendentes creates its documents, so this
        ' screen cannot issue at the same time.
        If ApplicationHelper.EstaAGerarDocumentoAgenda Then
            MyMsg.W("Neste momento encontra-se documentos em processo. Por favor aguarde e tente mais tarde.")
            Exit Sub
        End If
        Dim msgErro As String = ""
        ' The service is also asked whether sales documents are being processed, and its own
        ' message is shown when it sends one.
        If New WsFaturacaoDocumentosV3(_dadosAcesso).VerificarSeEstaAProcessarDocumentosVenda(msgErro) Then
            MyMsg.W(If(msgErro <> "", msgErro, "Neste momento encontra-se documentos em processo. Por favor aguarde e tente mais tarde."))
            Exit Sub
        End If

        ' The document is built at click time, so its type, series, dates and notes are fixed
        ' before the confirmation prompt.
        Dim doc As New Documento(_cliente, _linhasDoc)
        doc.TipoDocumento = CStr(CmbTipoDoc.SelectedValue)
        doc.TipoDoc = doc.TipoDocumento
        doc.Serie = CStr(cmbSerie.SelectedValue)
        doc.DataDoc = DpDataDoc.Value.Date
        ' The due date is the document date.
        doc.DataVencimento = DpDataDoc.Value.Date
        If cmbModoPag.SelectedItem IsNot Nothing Then doc.ModoPag = CStr(cmbModoPag.SelectedValue)
        doc.Obs = txtObs.Text

        MyMsg.YN("Deseja Criar Documento?", Sub() Emitir(doc))
    End Sub

    ''' <summary>Creates the document in the invoicing program and saves the log and the sales document (no agenda).</summary>
    Private Sub Emitir(doc As Documento)
        ' A new result list is used for each issue, so the results window shows only this
        ' document.
        _listaResultados = New List(Of ResultadosFaturacao)
        Dim Utilizador As String = Utils.DaNomeUtilizador()
        Try
            ' Dados holds the created document on success; when it is Nothing, the reason is in
            ' Message.
            Dim response = New WsFaturacaoDocumentosV2(_dadosAcesso).CriaDocumento(doc, ApplicationHelper.GetCnnStrIdent, Utilizador)
            Dim criado = response.Dados
            If criado IsNot Nothing Then
                _listaResultados.Add(New ResultadosFaturacao("", "", True, response.Message, criado.Cliente.Nome, criado.Cliente.Nif,
                                                             criado.TipoDocExterno & " " & criado.Serie & "/" & criado.Numero, criado.IDdoc,
                                                             criado.TipoDocumento, criado.Numero, criado.Serie, criado.Cliente.CodEntidade, criado.TipoDocExterno, False))
                ' After creation the log is written and a local sales document is saved with id 0,
                ' built from the created document plus the fields kept only on the local doc.
                Call New LogsService().GravaLogDocumento(criado, SessionHelper.PKUtilizador.ToString, "EmitirDocumentosVenda ()=> Emitir", Utilizador, _dadosAcesso)
                Dim docVenda = New DocumentoDeVenda(0, criado.IDdoc, criado.Cliente.CodEntidade, criado.Cliente.Nome, criado.Cliente.Nif, criado.TipoDocumento,
                                                    criado.TipoDocExterno, criado.Serie, criado.Numero, criado.DataDoc, criado.DataVencimento, criado.TotalDocumento,
                                                    criado.Anulado, doc.CAE, doc.DocGuid, doc.ModoPag, criado.CondicoesPag, criado.DataGravacao, criado.DataAtualizacao,
                                                    0, doc.CDU_ANO, doc.CDU_TURMA, doc.NotaPagamento)
                Call New DocumentosVendaService().SaveDocumento(docVenda, Utilizador)
                ' Clearing the lines after a save stops the same lines from being issued twice.
                _linhasDoc = New List(Of LinhasDocumento)
                Preenche()
            Else
                ' On failure the lines stay, so the user can correct them and try again.
                _listaResultados.Add(New ResultadosFaturacao("", "", False, response.Message, doc.Cliente.Nome, doc.Cliente.Nif, "", "", "", 0, "",
                                                             doc.Cliente.CodEntidade, doc.TipoDocumento, False))
            End If
        Catch ex As Exception
            ' Exceptions from any step, including the log or the local save after the document was
            ' created, are reported as a failed result, and the lines are then kept.
            _listaResultados.Add(New ResultadosFaturacao("", "", False, "Erro encontrado: " & ex.Message, doc.Cliente.Nome, doc.Cliente.Nif, "", "", "", 0, "", "", "", False))
        End Try

        ' The results window opens in every case: success, failure or exception.
        Dim frm As New JResultadosFaturacao
        frm.PopulateForm(_listaResultados, _dadosAcesso)
        frm.ShowDialog()
    End Sub

#End Region

End Class
