' Builds and issues one invoice for the student of an agenda record. PopulateForm fills the
' document type, series, CAE, client, bank account and payment mode combos in a fixed order: the
' series depend on the selected type, and the CAE suggestion depends on both. Document lines are
' kept in _linhasDoc and redrawn by Preenche. BtFaturar_Click validates the form, builds a
' Documento and, after confirmation, runs Executar inside a progress dialog. Executar creates the
' document through the web service, logs it and saves a local copy linked to the agenda, and
' ConcluirTarefa then reports errors and results.
Imports System
Imports Gizmox.WebGUI.Common
Imports Gizmox.WebGUI.Forms
Imports Faturacao.API.V1
Imports Faturacao.DBASE.Services.Documentos
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.ExternalServices.WebServiceFaturacao.Clientes
Imports Faturacao.DBASE.Models.Documentos
Imports Faturacao.Web.Services
Imports Faturacao.Logs
Imports MilaLia.Core.Extensions.Collections

Public Class JCriarFaturasAdiantamentoAgenda
#Region "Variaveis"
    ''' <summary>
    ''' Access data taken from record 1 of the access service and passed to every web service client
    ''' built here. PopulateForm replaces a missing record with an empty instance.
    ''' </summary>
    Private _dadosAcesso As AcessoServico
#End Region

#Region "Eventos"
    Public Event ConfirmarFaturarDocs(ByRef documento As Faturacao.ExternalServices.Domain.Documento)
#End Region

#Region "ResponsaveisFinanceiros"
    ''' <summary>
    ''' Lines of the invoice being built. They feed the grid, the total and the Documento created in
    ''' BtFaturar_Click, and they are cleared after every invoicing run.
    ''' </summary>
    Dim _linhasDoc As New List(Of LinhasDocumento)
    ''' <summary>
    ''' Financial responsibles of the agenda's student, loaded in PopulateForm before
    ''' CarregaClientes reads them.
    ''' </summary>
    Dim _lstResponsaveis As New List(Of Responsavel)
    Dim _apiAgenda As Faturacao.DBASE.Services.Agendas.AgendaService
#End Region

#Region "Warning on dirty"
    ''' <summary>
    ''' Tracks edits on the controls registered in the Load handler and signals them through
    ''' BtFaturar.
    ''' </summary>
    Dim dirtyWarning As New WarningOnDirty
#End Region

#Region "Services"
    Dim _fatServ As New Faturacao.Services.FaturacaoService
#End Region

#Region "Variaveis"
    Dim _agenda As Faturacao.DBASE.Models.Agenda.Agenda
    Dim _lstErrosSeries As New List(Of String)
    ''' <summary>
    ''' Cache of all series, loaded the first time PreencheComboSerie or SeriesValidas needs it.
    ''' ConfigurouSeries sets it back to Nothing to force a reload.
    ''' </summary>
    Dim _lstSeries As List(Of SeriesDocs)
    Dim _temAcessoContasCaixa As Boolean = False
    ''' <summary>
    ''' Maps NIF to name for the client combo and is rebuilt on each CarregaClientes call.
    ''' </summary>
    Dim _dcNifsEntidades As New Dictionary(Of String, String)
    ''' <summary>
    ''' Set by Executar only when it catches an exception and read by ConcluirTarefa; an empty value
    ''' means the run raised no exception.
    ''' </summary>
    Dim _erroBarraProgresso As String = "" '1.0.0.35
    ''' <summary>
    ''' Results collected by Executar and shown by ConcluirTarefa.
    ''' </summary>
    Dim _listaResultados As New List(Of ResultadosFaturacao)
    Dim _lstModosPagamento As New List(Of ExternalServices.Domain.ModosPagamento)
    Dim _confGeral As Faturacao.ExternalServices.Domain.ConfiguracoesGerais
#End Region

#Region "Populate Form"
    ''' <summary>
    ''' The call order matters here: document types before series, because PreencheComboSerie
    ''' filters by the selected type; series before CAEs, because SugereCAE searches _lstSeries; and
    ''' responsibles before clients, because CarregaClientes reads them.
    ''' </summary>
    Public Sub PopulateForm(agenda As Faturacao.DBASE.Models.Agenda.Agenda)
        Me._agenda = agenda
        Me.dirtyWarning.SetOriginalWarningControlTemplate()
        Me.dirtyWarning.SetWarningsToEnableTo(False)
        Dim acesso = New AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        Me._dadosAcesso = acesso.Get(1)
        If (Me._dadosAcesso Is Nothing) Then Me._dadosAcesso = New AcessoServico
        Dim confGeralService = New Faturacao.Services.ConfiguracoesGeraisService(ApplicationHelper.GetCnnStrIdent)
        _confGeral = confGeralService.GetConfiguracoesGerais
        _temAcessoContasCaixa = ApplicationHelper.TemAcessoContasCaixa(SessionHelper.NIFEscola)

        Me.PreencheComboTipoDoc()
        Me.PreencheComboSerie()
        Dim string1 = System.Configuration.ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString
        Dim resFinanApi = New API.V1.ResponsaveisFinanceiros(string1)
        Dim artiServApi = New API.V1.ArtigosServicos(string1)
        _apiAgenda = New DBASE.Services.Agendas.AgendaService
        ' This must run before PreencheComboClientes, which reads _lstResponsaveis.
        _lstResponsaveis = resFinanApi.GetResponsaveisAluno(_agenda.IdAluno)
        Me.CarregaCAES()
        Me.PreencheComboClientes()

        Me.PreencheComboContaBancaria()
        Me.PreencheComboModoPagamento()

        Me.PanelModoPag.Visible = True

        Me.dirtyWarning.SetWarningsToEnableTo(True)

        ' Applies the suggested CAE again once every combo is bound, using the current type and
        ' series.
        Me.SugereCAE(cmbSerie.SelectedValue, CmbTipoDoc.SelectedValue)
    End Sub

#End Region

#Region "Validar Cliente"
    ''' <summary>
    ''' Rules for building the client list. Responsibles who are not invoiced in the student's name
    ''' are added by NIF, and the first name wins on duplicates. If any such responsible exists, the
    ''' method stops there and lists only them. Example: A (in the student's name, NIF 111) and B
    ''' (not, NIF 222) gives only 222. Otherwise the NIFs from this agenda's documents are added,
    ''' except those of responsibles invoiced in the student's name, and then the student's own NIF
    ''' if it is still missing.
    ''' </summary>
    Private Sub CarregaClientes()
        _dcNifsEntidades = New Dictionary(Of String, String)
        Dim dgsService = New DBASE.Services.Documentos.DocumentosGeralService
        Dim pedirCodCliente = ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola)
        Dim dcNIF_Nome = dgsService.GetDcNIFNomesEmDocumentos(Me._agenda.ID, pedirCodCliente)

        'testar responsaveis
        Dim wsFact = New Faturacao.ExternalServices.WebServiceFaturacao.Clientes.WsFaturacaoClientes(Me._dadosAcesso)
        Dim msg = ""
        Dim dcNifNomesEntidades As Dictionary(Of String, String) = New Dictionary(Of String, String)

        ' A message from the service is only shown as a warning, and processing continues with
        ' whatever list came back.
        Dim lst = wsFact.GetListaClientes(msg)
        If Not String.IsNullOrEmpty(msg) Then MyMsg.W(msg)

        For Each entidade In lst
            ' Assigning through Item overwrites, so a repeated NIF keeps the last name returned.
            dcNifNomesEntidades.Item(entidade.Nif) = entidade.Nome
        Next

        'Carregar Clientes
        'Se existir num responsável, não importar como entidadee
        Dim temAlguemFaturarEntidade = False
        Dim lstNifsResponsaveisAluno As System.Collections.Generic.List(Of System.String) = New List(Of System.String)
        For Each resp In _lstResponsaveis
            If resp.FaturarEmNomeAluno Then
                lstNifsResponsaveisAluno.Add(resp.Nif)
            Else
                If Not _dcNifsEntidades.ContainsKey(resp.Nif) Then
                    _dcNifsEntidades.Add(resp.Nif, resp.NomeResponsavel)
                End If
                temAlguemFaturarEntidade = True
            End If
        Next

        ' Only the responsibles added above remain as clients.
        If temAlguemFaturarEntidade Then Return
        'Verificar se existe fatura por NIF
        For Each nif In dcNIF_Nome.Keys
            If lstNifsResponsaveisAluno.Contains(nif) Then Continue For
            'Colocar nome vindo das contabilidade
            Dim nome = dcNIF_Nome(nif)
            If Not _dcNifsEntidades.ContainsKey(nif) Then
                If String.IsNullOrEmpty(nome) Then
                    ' A blank name from the documents falls back to the web service client name,
                    ' or to empty if that NIF is unknown there.
                    nome = MilaLia.Core.Extensions.Collections.Dictionaries.Try(dcNifNomesEntidades, nif, "")
                End If
                _dcNifsEntidades.Add(nif, nome)
            End If
        Next

        'Se nao tiver no aluno adicionar
        Dim alunoService = New AlunosService
        Dim aluno = alunoService.GetAluno(Me._agenda.IdAluno, SessionHelper.NIFEscola)
        ' When no student is found, no student NIF is added.
        If (aluno IsNot Nothing) Then
            If Not _dcNifsEntidades.ContainsKey(aluno.Nif) Then
                _dcNifsEntidades.Add(aluno.Nif, aluno.Nome)
            End If
        End If
    End Sub
#End Region

#Region "Combos"

    ''' <summary>
    ''' Binds NIF as the value and name as the display text. txtEntidade mirrors the NIF of the
    ''' initial selection.
    ''' </summary>
    Private Sub PreencheComboClientes()
        Dim dt As New DataTable()
        dt.Columns.Add("ID", GetType(System.String))
        dt.Columns.Add("Descricao", GetType(System.String))
        dt.AcceptChanges()

        Me.CarregaClientes()

        For Each nif In _dcNifsEntidades.Keys
            Dim nome = _dcNifsEntidades(nif)
            dt.Rows.Add(New Object() {nif, nome})
        Next

        Me.cmbCliente.DataSource = dt
        Me.cmbCliente.DisplayMember = "Descricao"
        Me.cmbCliente.ValueMember = "ID"

        If (Not cmbCliente.SelectedItem Is Nothing) Then
            txtEntidade.Text = Me.cmbCliente.SelectedValue
        End If
    End Sub

    ''' <summary>
    ''' Without access to cash accounts the combo is never bound, and MudaVisibilidadeConta keeps
    ''' its panel hidden.
    ''' </summary>
    Private Sub PreencheComboContaBancaria()
        If Not _temAcessoContasCaixa Then Return

        Dim dt As New DataTable()
        dt.Columns.Add("ID", GetType(System.String))
        dt.Columns.Add("Descricao", GetType(System.String))
        dt.AcceptChanges()

        Dim wsFact = New WsFaturacaoDocumentosV2(Me._dadosAcesso)
        Dim msgErro = ""

        Dim lstContasBancarias = wsFact.GetContasBancarias(msgErro)
        For Each contaBanc In lstContasBancarias
            ' The value is the combined identifier from GetId. BtFaturar_Click later splits it
            ' with ContasBancarias into the account id and the bank id.
            dt.Rows.Add(New Object() {contaBanc.GetId(Me._dadosAcesso), contaBanc.Conta & " - " & contaBanc.Descr})
        Next

        dt.AcceptChanges()

        Me.CmbConta.DataSource = dt
        Me.CmbConta.DisplayMember = "Descricao"
        Me.CmbConta.ValueMember = "ID"
        ' No account starts selected. MudaVisibilidadeConta may then pick one from the payment
        ' mode mapping.
        Me.CmbConta.SelectedItem = Nothing
    End Sub

    ''' <summary>
    ''' The CAE combo and its label are made visible only when at least one CAE comes back.
    ''' BtFaturar_Click reads a CAE only while the combo is visible.
    ''' </summary>
    Private Sub CarregaCAES()
        Dim wsFact = New WsFaturacaoDocumentosV2(Me._dadosAcesso)
        Dim msgErro = ""
        Dim lstCAE = wsFact.GetCAE(msgErro)

        If lstCAE.Count = 0 Then Return
        ' Removing duplicates keeps each row key unique, because the CAE code is both the value
        ' and the text.
        lstCAE = lstCAE.Distinct().ToList
        Me.cmbCAE.Visible = True
        Me.lblCae.Visible = True

        Dim dt As New DataTable()
        dt.Columns.Add("ID", GetType(System.String))
        dt.Columns.Add("Descricao", GetType(System.String))
        dt.AcceptChanges()

        For Each cae In lstCAE
            dt.Rows.Add(New Object() {cae, cae})
        Next

        dt.AcceptChanges()

        Me.cmbCAE.DataSource = dt
        Me.cmbCAE.DisplayMember = "Descricao"
        Me.cmbCAE.ValueMember = "ID"

        Me.SugereCAE(Me.cmbSerie.SelectedValue, CmbTipoDoc.SelectedValue)

    End Sub

    ''' <summary>
    ''' Loads payment modes without code DD and preselects the configured default mode, or NUM when
    ''' none is configured.
    ''' </summary>
    Private Sub PreencheComboModoPagamento()
        Dim dt As New DataTable()
        dt.Columns.Add("ID", GetType(System.String))
        dt.Columns.Add("Descricao", GetType(System.String))
        dt.AcceptChanges()

        Dim wsFact = New WsFaturacaoDocumentosV2(Me._dadosAcesso)
        Dim msgErro = ""

        _lstModosPagamento = wsFact.GetModosPagamento(msgErro, False)

        _lstModosPagamento.RemoveAll(Function(x) x.CodMov = "DD")

        For Each modoPag In _lstModosPagamento
            dt.Rows.Add(New Object() {modoPag.CodMov, modoPag.CodMov & " - " & modoPag.Desc})
        Next

        dt.AcceptChanges()

        Me.cmbModoPag.DataSource = dt
        Me.cmbModoPag.DisplayMember = "Descricao"
        Me.cmbModoPag.ValueMember = "ID"

        If Not (String.IsNullOrEmpty(_confGeral.ModoPagPorDefeito)) Then
            Me.cmbModoPag.SelectedValue = _confGeral.ModoPagPorDefeito
        Else
            Me.cmbModoPag.SelectedValue = "NUM"
        End If

        ' Called directly because the SelectedValueChanged handler ignores changes made while the
        ' combo has no focus.
        MudaVisibilidadeConta()
    End Sub

#End Region

#Region "Preenche"
    ''' <summary>
    ''' Redraws the grid from _linhasDoc, recomputes the total and refreshes the invalid-series
    ''' panel.
    ''' </summary>
    Private Sub Preenche()
        Me.dgImgEditar.Image = StylerInit.ImgEditCellDG
        Me.dgImgApagar.Image = StylerInit.ImgDeleteCellDG
        DGProdutos.Rows.Clear()

        For Each linha In Me._linhasDoc
            Dim ivaPerc As Decimal = System.Decimal.Divide(linha.Iva, 100)
            Dim preco As Decimal = Decimal.Zero
            If (linha.RefLinhaAgenda IsNot Nothing) Then
                ' The price shown is the agenda line value without VAT: Valor / (1 + Iva/100). For
                ' example, 123 at 23% gives 123 / 1.23 = 100.0000. Lines without RefLinhaAgenda
                ' show 0.0000.
                preco = System.Decimal.Divide(linha.RefLinhaAgenda.Valor, (System.Decimal.Add(Decimal.One, ivaPerc)))
            End If
            ' The line total uses linha.Valor, not the price shown. Comment lines display only
            ' their description.
            Dim total = linha.Valor * linha.Quantidade
            Dim idxNovaLinha As Integer = 0
            If linha.LinhaComentario Then
                idxNovaLinha = DGProdutos.Rows.Add("", linha.Descricao, "", "", "")
            Else
                idxNovaLinha = DGProdutos.Rows.Add(linha.Referencia, linha.Descricao, preco.ToString("0.0000"), linha.Quantidade, total.ToString("0.00"))
            End If
            Dim row = DGProdutos.Rows.Item(idxNovaLinha)
            ' The Tag keeps the LinhasDocumento so the edit and delete clicks can find it in
            ' _linhasDoc.
            row.Tag = linha

            'Imagens
            row.Cells(Me.dgImgEditar.Index).ToolTipText = "Editar Linha"
            row.Cells(Me.dgImgApagar.Index).ToolTipText = "Apagar Linha"
        Next
        ' The total is the sum of Valor × Quantidade over all lines. For example, 50×2 and 25×1
        ' give 125.00, followed by the school's currency.
        Dim total1 = Me._linhasDoc.Sum(Function(x) x.Valor * x.Quantidade)
        TxtTotal.Text = total1.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)

        Me.DpDataDoc.Enabled = True
        Dim seriesOk = SeriesValidas(False)
        Me.pnlSeriesInvalidas.Visible = Not seriesOk
    End Sub
#End Region

#Region "PreencheCombos"
    ''' <summary>
    ''' Lists the cached series for the selected document type, showing "serie - description".
    ''' </summary>
    Private Sub PreencheComboSerie()
        Dim lst1 As List(Of SeriesDocs)

        Dim aceso = New AcessoAoServico(ApplicationHelper.GetCnnStrIdent())
        If _lstSeries Is Nothing Then
            _lstSeries = aceso.GetListaSeries()
        End If

        Dim tipoDoc As String = Me.CmbTipoDoc.SelectedValue
        lst1 = _lstSeries.FindAll(Function(x) x.TipoDoc = tipoDoc)

        Dim dt As DataTable = New DataTable()

        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()

        For Each tipo In lst1
            dt.Rows.Add(New Object() {tipo.Serie, tipo.Serie & " - " & tipo.DescricaoSerie})
        Next
        dt.AcceptChanges()

        Me.cmbSerie.DataSource = dt
        Me.cmbSerie.DisplayMember = "Descricao"
        Me.cmbSerie.ValueMember = "ID"
        ' The CAE selection is cleared because the suggestion depends on the series.
        Me.cmbCAE.SelectedItem = Nothing

        Me.pnlSeriesInvalidas.Visible = Not SeriesValidas(False)

    End Sub

    Private Sub Faturar(doc As Documento)
        Me.callprogressbar(doc)
    End Sub

    ''' <summary>
    ''' Resets the results and reads the user id, user name and connection string before starting.
    ''' Executar receives them as arguments, and ConcluirTarefa runs as the completion callback.
    ''' </summary>
    Private Sub callprogressbar(ByVal doc As ExternalServices.Domain.Documento)

        Me._listaResultados = New List(Of ResultadosFaturacao)
        Dim Idutilizador = SessionHelper.PKUtilizador.ToString
        Dim Utilizador As String = Utils.DaNomeUtilizador()
        Dim cnnIdentificacao = ApplicationHelper.GetCnnStrIdent

        Dim pb = New TaskBarEx.FrmProgressBar(System.Guid.NewGuid.ToString(), "A processar")
        pb.Run(
            Sub()
                Me.Executar(doc, cnnIdentificacao, Utilizador, Idutilizador, pb)
            End Sub,
            Sub()
                ConcluirTarefa()
            End Sub)
        pb.ShowDialog()
    End Sub
#End Region

#Region "Validaçao Series"
    ''' <summary>
    ''' Runs its checks in order and stops at the first failure. Each failure writes its text to
    ''' lbErrosSeries and shows a warning only when MostrarErro is True. The checks are: active FA
    ''' types exist in access record 1 and at least one series exists; a series matches the type and
    ''' series code; the date falls in the series range; and communication is checked.
    ''' </summary>
    Private Function SeriesValidas(ByVal MostrarErro As Boolean) As Boolean
        Dim acesso = New AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        Dim dadosAcesso = acesso.Get(1)
        If (Me._lstSeries Is Nothing) Then
            Me._lstSeries = acesso.GetListaSeries()
        End If
        Dim lstTipoDoc = dadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = ExternalServices.TipoDoc.FA AndAlso x.Ativo = True)

        Dim anoDoc = DpDataDoc.Value.Year
        Dim erro As String = ""

        'validar se tem tipo doc
        If lstTipoDoc.Count = 0 Or _lstSeries.Count = 0 Then
            erro = "Não existem séries definidas para o ano " & anoDoc
            Me.lbErrosSeries.Text = erro
            If MostrarErro Then MyMsg.W(erro)
            Return False
        End If


        'validar se tem serie com data
        Dim tipoDoc As String = CmbTipoDoc.SelectedValue
        Dim serie As String = cmbSerie.SelectedValue

        Dim sr = _lstSeries.Find(Function(x) x.TipoDoc = tipoDoc And x.Serie = serie)
        If sr Is Nothing Then
            erro = "A série '" & serie & "' não é válida para o tipo de documento " & tipoDoc
            Me.lbErrosSeries.Text = erro
            If MostrarErro Then MyMsg.W(erro)
            Return False
        End If
        Dim dataDoc As Date = DpDataDoc.Value.Date
        ' Both bounds are inclusive. For example, a series running from the start to the end of
        ' one year rejects a date in the following year.
        If Not (dataDoc >= sr.DataInicial And dataDoc <= sr.DataFinal) Then
            erro = "A série '" & serie & "' não é válida para o tipo de documento " & tipoDoc
            Me.lbErrosSeries.Text = erro
            If MostrarErro Then MyMsg.W(erro)
            Return False
        End If

        ' Only from the year in this condition onward, and only when the school is set to
        ' communicate FA series, must the series have a CodigoAT and be in the Comunicada state.
        If dataDoc.Year >= 2023 AndAlso ApplicationHelper.ComunicaSerie(SessionHelper.NIFEscola, ExternalServices.TipoDoc.FA) Then
            If String.IsNullOrEmpty(sr.CodigoAT) OrElse sr.EstadoCom <> SeriesDocs.EstadoComunicacao.Comunicada Then
                erro = "A série '" & serie & "' não está comunicada para o tipo de documento " & tipoDoc
                Me.lbErrosSeries.Text = erro
                If MostrarErro Then MyMsg.W(erro)
                Return False
            End If
        End If

        Return True
    End Function
#End Region

#Region "Criar Faturas"
    ''' <summary>
    ''' Guards run in this order: lines present, client chosen, payment mode chosen, bank account
    ''' rule, series valid (showing the error), no local generation in progress, and no processing
    ''' reported by the web service.
    ''' </summary>
    Private Sub BtFaturar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtFaturar.Click
        Dim tipoDoc As String = Me.CmbTipoDoc.SelectedValue
        'Test lines
        If (_linhasDoc.Count = 0) Then
            MyMsg.W("Não existem produtos para processar.")
            Exit Sub
        End If

        If (Me.cmbCliente.SelectedItem Is Nothing OrElse CStr(Me.cmbCliente.SelectedValue) = "") Then
            MyMsg.W("Indique o cliente")
            Exit Sub
        End If

        If Me.cmbModoPag.SelectedItem Is Nothing Then
            MyMsg.W("Indique o modo de pagamento")
            Exit Sub
        End If

        Dim esTaPreenchidaConta As Boolean = ApplicationHelper.ValidaContaBancariaPreenchida(SessionHelper.NIFEscola, Me.cmbModoPag.SelectedValue, Me.pnlConta.Visible, Me.CmbConta.SelectedItem IsNot Nothing)
        If Not esTaPreenchidaConta Then Exit Sub

        If Not SeriesValidas(True) Then Exit Sub

        If (ApplicationHelper.EstaAGerarDocumentoAgenda) Then
            MyMsg.W("Neste momento encontra-se documentos em processo. Por favor aguarde e tente mais tarde.") '1.0.0.35
            Exit Sub
        End If

        Dim apiDocumento = New ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV3(Me._dadosAcesso)
        Dim msgErro = ""

        ' When the service reports processing, its own message is preferred over the generic one.
        Dim estaAProcessar = apiDocumento.VerificarSeEstaAProcessarDocumentosVenda(msgErro)

        If estaAProcessar = True Then
            If msgErro <> "" Then
                MyMsg.W(msgErro)
            Else
                MyMsg.W("Neste momento encontra-se documentos em processo. Por favor aguarde e tente mais tarde.") '1.0.0.35
            End If
            Exit Sub
        End If

        Dim CAE = ""

        Dim cliente As DadosCliente = New DadosCliente()
        cliente.Nif = cmbCliente.SelectedValue
        cliente.Nome = cmbCliente.Text

        Dim doc As Documento = New Documento(cliente, Me._linhasDoc)

        If (Me.cmbCAE.Visible) Then
            CAE = Me.cmbCAE.Text
        End If

        doc.ModoPag = Me.cmbModoPag.SelectedValue
        doc.TipoDocumento = tipoDoc

        doc.Serie = Me.cmbSerie.SelectedValue
        ' DataDoc comes from AtualizaDataPorHoraMinutos. DataVencimento is the same picked date,
        ' so the due date equals the document date.
        doc.DataDoc = AtualizaDataPorHoraMinutos(doc, Me.DpDataDoc.Value.Date)
        doc.DataVencimento = Me.DpDataDoc.Value.Date

        doc.CAE = CAE

        doc.Obs = txtObs.Text

        If _temAcessoContasCaixa Then

            If (Not Me.CmbConta.SelectedItem Is Nothing) Then
                ' Both ids come from the single combined value stored in the account combo.
                doc.ContaBanc = ContasBancarias.GetIdContaFromHash(Me.CmbConta.SelectedValue)
                doc.IdBanco = ContasBancarias.GetIdBancoFromHash(Me.CmbConta.SelectedValue)
            End If

        End If

        ' Faturar runs only when the user answers yes, and the lambda captures the prepared doc.
        MyMsg.YN("Deseja Criar Documento?", Sub() Me.Faturar(doc))
    End Sub

    ''' <summary>
    ''' Returns the given date as it is, since doc and hora do not change the result. DataDoc
    ''' therefore stays at midnight of the picked day.
    ''' </summary>
    Private Function AtualizaDataPorHoraMinutos(ByRef doc As Documento, ByVal data As Date, Optional ByVal hora As String = "") As Date
        Dim dataFinal = data

        Return dataFinal
    End Function
#End Region

#Region "Combos"
    Private Sub PreencheComboTipoDoc()
        Dim dt As DataTable = New DataTable()
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()

        ' Only active sales-module types with FA identity are listed. This combo must be bound
        ' before the series combo.
        Dim listTipoDoc = Me._dadosAcesso.TipoDocs.FindAll(Function(x) x.Modulo = ModuloFaturacao.VENDAS AndAlso x.Ativo = True AndAlso x.TipoIdent = ExternalServices.TipoDoc.FA)
        For Each tipo In listTipoDoc
            dt.Rows.Add(New Object() {tipo.CodTipoDoc, tipo.Descr})
        Next
        dt.AcceptChanges()

        Me.CmbTipoDoc.DataSource = dt
        Me.CmbTipoDoc.DisplayMember = "Descricao"
        Me.CmbTipoDoc.ValueMember = "ID"
    End Sub

#End Region

#Region "JCriarFaturaDocRef_Load"
    ''' <summary>
    ''' The date, type and grid are the controls watched for edits, and BtFaturar is the control
    ''' that signals them.
    ''' </summary>
    Private Sub JCriarFaturasAdiantamentoAgenda_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim list As New List(Of Control)
        list.Add(DpDataDoc)
        list.Add(CmbTipoDoc)
        list.Add(DGProdutos)
        Me.dirtyWarning.SetControlsToHandlerWhenDirty(list.ToArray)

        Me.dirtyWarning.SetWarningControl(BtFaturar)
    End Sub
#End Region

#Region "Metodos"
    Private Sub CmbTipoDoc_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbTipoDoc.SelectedValueChanged
        ' The focus check makes the handler react only to the user, not to rebinding done by code.
        If Not CmbTipoDoc.Focused Then Exit Sub
        PreencheComboSerie()
    End Sub

    Private Sub DpDataDoc_ValueChanged(sender As Object, e As EventArgs) Handles DpDataDoc.ValueChanged
        If Not DpDataDoc.Focused Then Exit Sub

        Me.pnlSeriesInvalidas.Visible = Not SeriesValidas(False)
    End Sub

    Private Sub cmbModoPag_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbModoPag.SelectedValueChanged
        If Not Me.cmbModoPag.Focused Then Exit Sub
        If Not Me.cmbModoPag.Visible Then Exit Sub

        MudaVisibilidadeConta()
    End Sub

    ''' <summary>
    ''' Without cash account access, the panel is hidden and the selection cleared. Otherwise, an
    ''' unknown document type exits and leaves the panel unchanged. When MovsBanc has entries, the
    ''' account mapped to the payment mode is selected, or the selection is cleared if no mapping
    ''' exists. The panel is shown only for FA identity types.
    ''' </summary>
    Private Sub MudaVisibilidadeConta()
        Dim tipoDoc As String
        Dim modoPag As String = Me.cmbModoPag.SelectedValue

        If Not _temAcessoContasCaixa Then
            Me.pnlConta.Visible = False
            Me.CmbConta.SelectedItem = Nothing
        Else
            tipoDoc = Me.CmbTipoDoc.SelectedValue

            Dim config = _dadosAcesso.TipoDocs.Find(Function(x) x.CodTipoDoc = tipoDoc)

            If (config Is Nothing) Then Exit Sub

            If (_confGeral.MovsBanc IsNot Nothing AndAlso _confGeral.MovsBanc.Count > 0) Then
                Dim movCaixa = _confGeral.MovsBanc.Find(Function(x) x.CodMov = modoPag)
                If (movCaixa IsNot Nothing) Then
                    Me.CmbConta.SelectedValue = movCaixa.ContaBanc
                Else
                    Me.CmbConta.SelectedItem = Nothing
                End If
            End If


            If config.TipoIdent.IsIn(ExternalServices.TipoDoc.FA) Then
                Me.pnlConta.Visible = True
            Else
                Me.pnlConta.Visible = False
                Me.CmbConta.SelectedItem = Nothing
            End If

        End If
    End Sub

    Private Sub btConfigurarSeries_Click(sender As Object, e As EventArgs) Handles btConfigurarSeries.Click
        Dim j = New JConfigurarTipoDocs
        AddHandler j.ConfigurouSeries, AddressOf ConfigurouSeries
        j.PopulateForm()
        j.ShowDialog()
    End Sub

    Private Sub lbErrosSeries_Click(sender As Object, e As EventArgs) Handles lbErrosSeries.Click
    End Sub

    ''' <summary>
    ''' Raised by the series configuration dialog. Dropping the cache makes PreencheComboSerie
    ''' reload the series from the service.
    ''' </summary>
    Private Sub ConfigurouSeries()
        Me._lstSeries = Nothing
        PreencheComboSerie()
    End Sub

    Private Sub cmbSerie_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbSerie.SelectedValueChanged
        If Not cmbSerie.Focused Then Exit Sub
        If (cmbSerie.SelectedItem Is Nothing) Then Return
        Dim serie As String = Me.cmbSerie.SelectedValue
        Dim tipoDoc As String = Me.CmbTipoDoc.SelectedValue
        Me.pnlSeriesInvalidas.Visible = Not SeriesValidas(False)
        ' The CAE is cleared first, so a series without a suggested CAE leaves it empty.
        Me.cmbCAE.SelectedItem = Nothing
        SugereCAE(serie, tipoDoc)
    End Sub

    ''' <summary>
    ''' Requires _lstSeries to be loaded; PreencheComboSerie loads it before any caller runs. An
    ''' unknown series or a blank suggestion leaves the current CAE as it is.
    ''' </summary>
    Private Sub SugereCAE(ByVal serie As String, ByVal tipoDoc As String)
        Dim sr = Me._lstSeries.Find(Function(x) x.Serie = serie AndAlso x.TipoDoc = tipoDoc)

        If (sr Is Nothing) Then Exit Sub

        If (String.IsNullOrEmpty(sr.CAEsugerido)) Then Exit Sub

        Me.cmbCAE.SelectedValue = sr.CAEsugerido

    End Sub
#End Region

#Region "Add Linha"
    Private Sub btAdicionarLinhaDoc_Click(sender As Object, e As EventArgs) Handles btAdicionarLinhaDoc.Click
        Dim frmDados As JDadosLinhaDocumento = New JDadosLinhaDocumento()
        AddHandler frmDados.GravouDados, AddressOf InseriuLinhaDoc
        ' The new line carries a placeholder agenda line with a fresh GUID. The IVA controls are
        ' hidden, and InseriuLinhaDoc appends the line when the dialog raises GravouDados.
        Dim Linha = New LinhasDocumento("", "", 0, 0, 0, 1, True, 0)
        Linha.RefLinhaAgenda = New DBASE.Models.Agenda.LinhaAgenda(0, 0, 0, 0, "", "", "", 0, Date.Today, 0, 0, Date.Today, 0, "", 0, 1, Nothing, Nothing, "", New Date(1900, 1, 1), False, "", "", 0, Nothing, "", "", "", Guid.NewGuid.ToString(), "", "", 0, False)

        frmDados.PopulateForm(Linha)
        frmDados.lblIva.Visible = False
        frmDados.CmbIVA.Visible = False
        frmDados.ShowDialog()
    End Sub
#End Region

#Region "dgProduto"

    Private Sub DGProdutos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGProdutos.CellContentClick
        If e.RowIndex < 0 Then Exit Sub
        If e.ColumnIndex = dgImgApagar.Index Then

            Dim row As DataGridViewRow = Me.DGProdutos.Rows.Item(e.RowIndex)
            Dim linha = TryCast(row.Tag, LinhasDocumento)
            If linha Is Nothing Then Exit Sub

            ' The row is removed only if the line was in the list. The total is then recomputed in
            ' place without a full redraw.
            If Me._linhasDoc.Remove(linha) Then
                Me.DGProdutos.Rows.Remove(row)
                TxtTotal.Text = Me._linhasDoc.Sum(Function(x) x.Valor * x.Quantidade).ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)
            End If
        End If

        If e.ColumnIndex = dgImgEditar.Index Then
            Dim row As DataGridViewRow = Me.DGProdutos.Rows.Item(e.RowIndex)
            Dim linha = TryCast(row.Tag, LinhasDocumento)
            If linha Is Nothing Then Exit Sub
            Dim frmDados As JDadosLinhaDocumento = New JDadosLinhaDocumento()
            ' EditouLinhaDoc only redraws and leaves _linhasDoc untouched. Edits therefore reach
            ' the grid through the same object the list already holds.
            AddHandler frmDados.GravouDados, AddressOf EditouLinhaDoc
            frmDados.PopulateForm(linha)
            frmDados.lblIva.Visible = False
            frmDados.CmbIVA.Visible = False
            frmDados.ShowDialog()
        End If
    End Sub

    Private Sub InseriuLinhaDoc(ByVal Linha As LinhasDocumento)
        Me._linhasDoc.Add(Linha)
        Preenche()
    End Sub
    Private Sub EditouLinhaDoc(ByVal Linha As LinhasDocumento)
        Preenche()
    End Sub
#End Region

#Region "BarraProgresso"
    ''1.0.0.35
    Private Sub Executar(ByVal dadosDoc As Faturacao.ExternalServices.Domain.Documento, ByVal cnnIdent As String, ByVal utilizador As String, ByVal idUtilizador As String, pbar As TaskBarEx.FrmProgressBar)

        ' Clears any error from a previous run before the three progress steps.
        Me._erroBarraProgresso = ""

        Dim total = 3
        pbar.SetMinMaxProgressBar(0, total)
        pbar.ReportProgress(0)

        Try
            'Criar no Facturaçao

            Dim apiDocus As New WsFaturacaoDocumentosV2(Me._dadosAcesso)
            Dim docsService As New DocumentosVendaService

            Dim response = apiDocus.CriaDocumento(dadosDoc, cnnIdent, utilizador)
            pbar.ReportProgress(1)
            ' A Nothing in Dados means the service did not create the document, and the failure is
            ' recorded with the service message.
            Dim doc = response.Dados

            If (doc IsNot Nothing) Then
                ' Values assigned by the service are copied back so the local record uses the
                ' final id, series and number.
                dadosDoc.IDdoc = doc.IDdoc
                dadosDoc.Serie = doc.Serie
                dadosDoc.TipoDocumento = doc.TipoDocumento
                dadosDoc.Numero = doc.Numero
                Me._listaResultados.Add(New ResultadosFaturacao("", "", True, response.Message, doc.Cliente.Nome, doc.Cliente.Nif, doc.TipoDocExterno & " " & doc.Serie & "/" & doc.Numero, doc.IDdoc, doc.TipoDocumento, doc.Numero, doc.Serie, doc.Cliente.CodEntidade, doc.TipoDocExterno, False))

                'LOG
                Dim logSecundario = New LogsService()
                logSecundario.GravaLogDocumento(doc, idUtilizador, "JCriarFaturasAdiantamento ()=> Executar", utilizador, _dadosAcesso)
                'Gravar Documento BD
                Dim docVenda = New DocumentoDeVenda(0, doc.IDdoc, doc.Cliente.CodEntidade, doc.Cliente.Nome, doc.Cliente.Nif, doc.TipoDocumento, doc.TipoDocExterno, doc.Serie, doc.Numero, doc.DataDoc, doc.DataVencimento, doc.TotalDocumento, doc.Anulado, dadosDoc.CAE, dadosDoc.DocGuid, dadosDoc.ModoPag, doc.CondicoesPag, doc.DataGravacao, doc.DataAtualizacao, Me._agenda.ID, dadosDoc.CDU_ANO, dadosDoc.CDU_TURMA, dadosDoc.NotaPagamento)
                docsService.SaveDocumento(docVenda, utilizador)
            Else
                Me._listaResultados.Add(New ResultadosFaturacao("", "", False, response.Message, dadosDoc.Cliente.Nome, dadosDoc.Cliente.Nif, "", "", "", 0, "", dadosDoc.Cliente.Nif, dadosDoc.TipoDocumento, False))
            End If

            pbar.ReportProgress(2)

        Catch ex As Exception
            ' Message and stack trace are kept for ConcluirTarefa. A success result already added
            ' stays in the list even if a later step fails.
            Me._erroBarraProgresso = ex.Message.ToString & vbNewLine & vbNewLine & ex.StackTrace.ToString
        Finally
            ' Moving the bar to its maximum here completes the progress even after an exception.
            pbar.ReportProgress(total)
        End Try
    End Sub

    ''' <summary>
    ''' Shows any captured error first, then clears the lines whether or not the run succeeded, and
    ''' then shows the results.
    ''' </summary>
    Private Sub ConcluirTarefa()

        If (Me._erroBarraProgresso <> "") Then
            Dim j As New JAvisos()
            j.PopulateForm(New List(Of String)(New String() {Me._erroBarraProgresso}))
            j.ShowDialog()
        End If

        Me._linhasDoc.Clear()
        Me.Preenche()
        ' Ensures at least one row is shown, for example when an exception occurred before any
        ' result was added.
        If (Me._listaResultados.Count = 0) Then
            Me._listaResultados.Add(New ResultadosFaturacao("", "", False, "Não há resultados", "", "", "", "", "", 0, "", "", "", False))
        End If

        Dim resultado = New JResultadosFaturacao()
        resultado.PopulateForm(Me._listaResultados, Me._dadosAcesso)
        resultado.ShowDialog()

    End Sub
#End Region

    Private Sub cmbCliente_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbCliente.SelectedValueChanged
        ' txtEntidade follows the NIF chosen by the user.
        If Not cmbCliente.Focused Then Exit Sub
        If (Not cmbCliente.SelectedItem Is Nothing) Then
            txtEntidade.Text = Me.cmbCliente.SelectedValue
        End If
    End Sub

End Class
