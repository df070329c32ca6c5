Imports System.Collections.Generic
Imports System.Drawing

Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos

Imports Gizmox.WebGUI.Common
Imports Gizmox.WebGUI.Forms

Imports MilaLia.Core.Extensions.Collections

Imports Faturacao.DBASE.Models.Agenda

Partial Public Class JRecebimentos
    Inherits MilaLia.Core.Web.FormBase

    ''' <summary>
    ''' Fills the screen for one agenda. The steps run in order because later combos read values set
    ''' by earlier ones.
    ''' </summary>
    Public Sub PopulateForm(Acesso As AcessoServico, Agenda As Faturacao.DBASE.Models.Agenda.Agenda,
                            DcResponsaveis As Dictionary(Of Integer, Responsavel))
        CType(dgchkIncobravel, DataGridViewColumn).Visible = False
        dirtyWarning.SetOriginalWarningControlTemplate()
        ' Warnings are off while the controls are filled from code, so loading them does not count
        ' as a user change. They are turned back on at the end of a full load.
        dirtyWarning.SetWarningsToEnableTo(False)
        DataDocumentoEmitir = Now.Date
        If ApplicationHelper.IsNIFMocambique(SessionHelper.NIFEscola) Then
            btNovoPendente.Visible = False
        End If
        Angola = ApplicationHelper.IsNIFAngola(SessionHelper.NIFEscola)
        _IxbeTor = ApplicationHelper.IsNIF_FendaTo(SessionHelper.NIFEscola)
        If _IxbeTor OrElse ApplicationHelper.IsNIF_Zalrerio(SessionHelper.NIFEscola) Then
            ModoPagContaCaixa.Add("TRF")
        End If
        _temAcessoContasCaixa = ApplicationHelper.TemAcessoContasCaixa(SessionHelper.NIFEscola)
        Me.Agenda = Agenda
        ' With no agenda, nothing below runs: no services are called and no combo or grid is
        ' filled.
        If Agenda Is Nothing Then
            Return
        End If

        Dim apiAcessos = New Faturacao.API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent())

        Me.DcResponsaveis = DcResponsaveis
        DadosAcesso = apiAcessos.Get(1)

        Dim ws As New ExternalServices.WebServiceFaturacao.Clientes.WsFaturacaoClientes(DadosAcesso)
        Dim err As String = ""
        DcClientesServico = New Dictionary(Of String, DadosCliente)
        Dim Lclientes As List(Of DadosCliente) = ws.GetListaClientes(err)
        ' Keyed by NIF. A repeated NIF overwrites the earlier entry instead of throwing.
        For Each cliente In Lclientes
            DcClientesServico(cliente.Nif) = cliente
        Next

        Dim ServicoCfg = New Faturacao.Services.ConfiguracoesGeraisService(ApplicationHelper.GetCnnStrIdent())
        _ConfGeral = ServicoCfg.GetConfiguracoesGerais()

        ' The document type combo is filled before the payment method combo because EscolheModo
        ' reads CmbTipoDoc.SelectedValue. The account combo is filled before EscolheModo reaches
        ' MudaVisibilidadeConta.
        AlteraNomesControlos()
        PreencheComboClientes()
        PreencheComboTipoDoc()
        CarregaModosPagamento()
        PreencheComboSerie()
        ' After binding, this takes the client the combo selected first.
        txtNif.Text = CmbCliente.SelectedValue
        Dim ListaModos As List(Of ModosPagamento) = FiltraModosPag()
        PreencheComboContaBancaria()
        PreencheComboModoPagamento(ListaModos)
        PreencheGrid()
        DpDataDoc.Value = DataDocumentoEmitir
        ApiAgenda = New DBASE.Services.Agendas.AgendaService()
        dirtyWarning.SetWarningsToEnableTo(True)

        txtValorEntregue.Validator = Utils.PositiveDecimal()

        ' Access alone is not enough. Inovar SIGE schools and RalvoVan always have advances turned
        ' off here.
        _usaAdiantamentos = ApplicationHelper.TemAcessoAdiantamentos(SessionHelper.NIFEscola, DadosAcesso)
        If Faturacao.Services.FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola) _
            OrElse ApplicationHelper.IsNIFRalvoVan(SessionHelper.NIFEscola) Then
            _usaAdiantamentos = False
        End If
        PnlValorEntregue.Visible = Angola OrElse _usaAdiantamentos
        lbInfoValExcesso.Visible = Angola OrElse _usaAdiantamentos
        ' In Angola the panel is shown but this text is not set.
        If _usaAdiantamentos AndAlso Not Angola Then
            Dim tipoRAD As String = DadosAcesso.GetPrimeiroTipoDoc(TipoDoc.RA)
            lbInfoValExcesso.Text = $"O valor em excesso irá criar um documento automático {tipoRAD}. Este valor terá que ser positivo"
        End If

        btAdicionarModo.Visible = SessionHelper.TipoUtilizadorInovar
        lblObs.Visible = False
        txtObs.Visible = False
        If SessionHelper.TipoUtilizadorInovar OrElse ApplicationHelper.IsNIF_EvvoRa(SessionHelper.NIFEscola) Then
            lblObs.Visible = True
            txtObs.Visible = True
        End If

        ' The incobrável column is hidden at the start of this method and shown only for these
        ' users.
        If (ApplicationHelper.IsNIFLanriRex(SessionHelper.NIFEscola) AndAlso SessionHelper.TipoUtilizadorProgramaAdministrador) _
            OrElse SessionHelper.TipoUtilizadorInovar Then
            CType(dgchkIncobravel, DataGridViewColumn).Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Loaded once per form instance and reused by every later Preenche. Documents added to
    ''' collections after that are not seen.
    ''' </summary>
    Private Sub CheckCarregamentoDocsInDD()
        If _hDocsDebitoDireto IsNot Nothing Then
            Return
        End If

        Dim apiDD As New API.V2.RemessasBanco(ApplicationHelper.GetCnnStrIdent())
        _hDocsDebitoDireto = apiDD.GetIdsDocsExistentesNasCobrancas()
    End Sub

    Private Sub PreencheComboTipoDoc()
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()

        ' Rows are added in this order: REC, then ADI, then RAD, then DPP. The first REC is the
        ' default choice.
        Dim LTiposDoc = DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = TipoDoc.REC OrElse
                                                            x.TipoIdent = TipoDoc.RAD)

        Dim LRecibos = LTiposDoc.FindAll(Function(x) x.TipoIdent = TipoDoc.REC)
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
            For Each tpDoc In DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = TipoDoc.ADI)
                dt.Rows.Add(tpDoc.CodTipoDoc, tpDoc.Descr)
            Next
        End If

        If Not ApplicationHelper.IsNIFDorbezo(SessionHelper.NIFEscola) Then
            For Each tpDoc In LTiposDoc.FindAll(Function(x) x.TipoIdent = TipoDoc.RAD)
                dt.Rows.Add(tpDoc.CodTipoDoc, tpDoc.Descr)
            Next
        End If

        For Each tpDoc In DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = TipoDoc.DPP)
            dt.Rows.Add(tpDoc.CodTipoDoc, tpDoc.Descr)
        Next

        cmbTipoDoc.DisplayMember = "Descricao"
        cmbTipoDoc.ValueMember = "ID"
        cmbTipoDoc.DataSource = dt
        ' With no REC type, the combo keeps whatever selection binding gave it.
        If IDSelecionado IsNot Nothing Then
            cmbTipoDoc.SelectedValue = IDSelecionado
        End If
    End Sub

    Private Sub AlteraNomesControlos()
        Dim txtEntidade As String = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
        dgtContribuinte.HeaderText = txtEntidade
        lblCli.Text = txtEntidade
    End Sub

    Private Sub PreencheComboClientes()
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()
        CarregaClientes()
        For Each Nif In DcNifs.Keys
            Dim Cliente As String = DcNifs(Nif).Nome
            ' A client with an empty name in the documents falls back to the name from the
            ' service.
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
    ''' Collects NIFs from this agenda's documents, from the student and from the responsáveis. Only
    ''' NIFs known to the service are kept, and the ContainsKey checks keep Add from throwing on
    ''' repeats.
    ''' </summary>
    Private Sub CarregaClientes()
        DcNifs = New Dictionary(Of String, DadosCliente)

        Dim servDocsGeral As New DBASE.Services.Documentos.DocumentosGeralService()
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
    ''' Searches every pending document dated from 2000-01-01 to today, then keeps only the one
    ''' matching type, series and number.
    ''' </summary>
    Public Sub FiltraDocumento(TipoDoc As String, Serie As String, Numero As Integer)
        Dim ws As New ExternalServices.WebServiceFaturacao.Clientes.WsFaturacaoClientes(DadosAcesso)
        Dim err As String = ""
        LPendendes = ws.GetPendentes(err, New Date(2000, 1, 1), Date.Today)
        LPendendes = LPendendes.FindAll(Function(x) x.TipoDoc = TipoDoc AndAlso x.Serie = Serie AndAlso x.NumDoc = Numero)
        ' With no match, LPendendes stays as an empty list. A later Preenche then reuses it and
        ' does not fetch the client's documents.
        If LPendendes.Count = 0 Then
            Return
        End If
        ' The full pending amount is proposed for payment.
        LPendendes.ForEach(Sub(x) x.ValorAPagar = x.Pendente)
        CmbCliente.SelectedValue = LPendendes(0).Nif
        CmbModoPag.SelectedValue = "DD"
        Preenche()
    End Sub

    Private Sub CarregaModosPagamento()
        Dim ws As New Faturacao.ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(DadosAcesso)
        Dim err As String = ""
        ListaModosPagamento = ws.GetModosPagamento(err, False)
    End Sub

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
    ''' If the selected type is not found, no payment method is chosen and MudaVisibilidadeConta is
    ''' not called.
    ''' </summary>
    Private Sub EscolheModo()
        Dim tipoDocSelecionado As String = CStr(CmbTipoDoc.SelectedValue)
        Dim tpDoc = DadosAcesso.TipoDocs.Find(Function(x) x.CodTipoDoc = tipoDocSelecionado)
        If tpDoc Is Nothing Then
            Return
        End If
        If Angola Then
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

        ' DPP and ADI documents take no payment method, so the selection is cleared and the combo
        ' hidden.
        If tpDoc.TipoIdent = TipoDoc.DPP OrElse tpDoc.TipoIdent = TipoDoc.ADI Then
            CmbModoPag.SelectedItem = Nothing
            CmbModoPag.Visible = False
            lblModoPag.Visible = False
        End If


        MudaVisibilidadeConta()
    End Sub

    Private Sub PreencheComboContaBancaria()
        ' Without cash account access the combo is left unbound.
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

    Private Sub Preenche()
        If DeixaEditarValorPendente Then
            dgImgEditar.Image = StylerInit.ImgEditCellDG
        End If
        If CmbCliente.SelectedItem Is Nothing Then
            Return
        End If
        Dim Nif As String = CStr(CmbCliente.SelectedValue)
        ' The list is fetched only when LPendendes is Nothing. A list already set, for example by
        ' FiltraDocumento, is reused unchanged.
        If LPendendes Is Nothing Then
            Dim ws As New Faturacao.ExternalServices.WebServiceFaturacao.Clientes.WsFaturacaoClientes(DadosAcesso)
            Dim err As String = ""
            LPendendes = ws.GetPendentesCliente(Nif, "", err)
        End If
        Dim dcDocs As Dictionary(Of String, String) = GetDcIdDocDescricaoLinhasPendendentes(Nif)
        Dim Imagem As Gizmox.WebGUI.Common.Resources.AssemblyResourceHandle = MyResources.GetIcon(MyResourcesIcons.lapis)
        DGPendentes.Rows.Clear()
        Dim DcDocsNaoColocar As New Dictionary(Of String, String)

        Dim lTpDocsMostrarNomePR = DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = TipoDoc.PRO) _
            .Select(Function(x) x.CodTipoDoc).ToList()

        CheckCarregamentoDocsInDD()

        For Each Pendente As DocumentosPendentes In LPendendes
            Dim Chave As String = Pendente.Documento
            ' Documents are listed once by Documento. The first occurrence wins.
            If DcDocsNaoColocar.ContainsKey(Chave) Then
                Continue For
            End If
            Dim ExisteInDCDD As String = ""
            If _hDocsDebitoDireto.Contains(Pendente.IdDoc) Then
                ExisteInDCDD = "Sim"
            End If

            Dim nomePR As String = ""
            If lTpDocsMostrarNomePR.Contains(Pendente.TipoDoc) Then
                nomePR = dcDocs.Try(Pendente.IdDoc, "")
            End If

            ' The values must follow the designer's column order. Column 0 is the selection
            ' checkbox that the totals read.
            Dim IdGrid = DGPendentes.Rows.Add(False, Pendente.DataDocStr, Pendente.Documento, Pendente.Total.ToString("0.00"),
                                 Pendente.Pendente.ToString("0.00"), Pendente.Nif, Pendente.ValorAPagar.ToString("0.00"),
                                 ExisteInDCDD, nomePR, Pendente.Incobravel, Imagem)
            With DGPendentes.Rows(IdGrid)
                ' Every row carries its DocumentosPendentes in Tag. The total methods rely on
                ' this.
                .Tag = Pendente
                .Cells(dgchkIncobravel.Index).ToolTipText = "Marcar/Desmarcar como incobrável"
                ' Incobrável rows are shown in red and cannot be selected for settlement or
                ' edited.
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

        ' Saving is enabled only when at least one document is listed.
        If DGPendentes.Rows.Count = 0 Then
            BtGravar.Enabled = False
        Else
            BtGravar.Enabled = True
        End If

        txtValorEntregue.Text = CDbl(0).ToString()

        CalculaTotalARegularizar()
    End Sub
    ''' <summary>
    ''' Skips incobrável rows. Each amount and the running total are rounded to the school's product
    ''' decimals. With two decimals, rows of 12.50 and 7.25 give 19.75. The amount delivered is set
    ''' to the same total.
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

        ' Display always uses two decimals, whatever arredondaQtd is.
        TxtTotal.Text = TOTAL.ToString("0.00")
        txtValorEntregue.Text = TOTAL.ToString("0.00")
    End Sub
    ''' <summary>
    ''' Sums unrounded amounts and rounds once to two decimals. The result can differ from TxtTotal
    ''' when the school uses another number of decimals.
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
    ''' Counts every checked row, including incobrável ones, unlike the two total methods.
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

    Private Sub CallProgressBarCriarRecibo(valorExcesso As Double, criaReciboAdiantamento As Boolean, tipoRAD As String,
                                           numCheque As String, bancoCheque As String, idBanco As String,
                                           contaBancaria As String)
        ' Control values are copied into fields before the task starts. DoCriarRecibo receives the
        ' rest as arguments.
        _SerieDoc = cbSerie.SelectedValue
        _DataDoc = DpDataDoc.Value.Date
        Utilizador = Utils.DaNomeUtilizador()
        IDUtilizador = SessionHelper.PKUtilizador.ToString()
        _observacoes = txtObs.Text
        ' Cleared so that an error from an earlier run does not carry into this one.
        _ErroBarraProgresso = ""
        PBar = New TaskBarEx.FrmProgressBar("JRecebimentosCriarRecibo", True)
        PBar.SetTitle("Criar recibo")
        ' The completion handler is registered before the task runs.
        PBar.Terminou(Sub() ConcluirTarefa())
        ' This catches only exceptions that RunTask itself throws.
        Try
            PBar.RunTask(Sub() DoCriarRecibo(IDSessao, NumCasasDec, bConsumidorFinal, DadosAcesso, _ConfGeral, SessionHelper.NIFEscola, valorExcesso, criaReciboAdiantamento, tipoRAD, numCheque, bancoCheque, idBanco, contaBancaria))

        Catch ex As Exception
            _ErroBarraProgresso = ex.ToString()
        End Try
    End Sub
End Class
